' Lets the user pick one region, either from a filterable flat list or from a lazily loaded region
' tree, and exposes the chosen GUID through Selected_GUID_Region after OK. The list is bound
' through a BindingSource to a DataTable loaded once with nine self-joins on tblRegionen. Typing
' in the search box, debounced by a timer, or changing the type combo only re-applies a row filter
' built by Filter_User. The tree has two fixed root nodes whose children are fetched from
' clsRegion on expand, and a blank placeholder child lets unexpanded nodes show a plus sign. The
' chosen view is kept in the registry under cRegistryName, and switching views toggles the panels
' and may reload the list.
Option Explicit On

Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class frmSearchRegion

    ''' <summary>
    ''' Payload stored in each TreeNode.Tag; being a structure, each assignment to Tag boxes its own
    ''' copy, so InitTree can reuse one variable for both roots.
    ''' </summary>
    Private Structure Tag_Regionsdaten
        Public GUID_Region As String
    End Structure

    ''' <summary>
    ''' Registry section used for the view mode and the window status; the constructor's restore and
    ''' the Closing handler's save must use the same name.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.frmSearchRegion"
    Private _Binding As BindingSource = Nothing
    Private _DataTable As DataTable = Nothing

    ''' <summary>
    ''' False while text is changed by code, so txtSuchwert_ValueChanged does not start the debounce
    ''' timer; InitTree and the Shown handler set it to True.
    ''' </summary>
    Private _IsFormLoaded As Boolean = False
    ''' <summary>
    ''' True once the list has been bound to the current data; the DisplayType setter rebinds only
    ''' when this is False, e.g. after cmdRefreshData ran while the tree was showing.
    ''' </summary>
    Private _ListInit As Boolean = False
    Private ReadOnly _TreeInit As Boolean = False

    ''' <summary>
    ''' Stays empty until OK or a double click in the list stores a GUID here.
    ''' </summary>
    Private _Selected_GUID_Region As String = ""

    Public ReadOnly Property Selected_GUID_Region As String
        Get
            Return _Selected_GUID_Region
        End Get
    End Property


    Private WithEvents _ContextMenuList As ContextMenuStrip = Nothing
    Private WithEvents _ColSelection As frmColumnSelection = Nothing
    Private WithEvents _Timer As Timer = Nothing
    ''' <summary>
    ''' Used both as the menu item's name (as text, looked up in _ContextMenu_Opening) and as its
    ''' Tag (as a number, dispatched in Menu_Clicked).
    ''' </summary>
    Private Const cCMenu_List_ShowInTree As Integer = 200001

    ''' <summary>
    ''' Loads the region table on first access, so after ClearData the next binding triggers a fresh
    ''' database query.
    ''' </summary>
    Private ReadOnly Property Regionen As DataTable
        Get
            If _DataTable Is Nothing Then FillRegionenDataTable()
            Return _DataTable
        End Get
    End Property

    Public ReadOnly Property Application As clsApplication = New clsApplication

    ''' <summary>
    ''' Stored as text in the registry, defaulting to List, and converted back to the enum on every
    ''' read.
    ''' </summary>
    Public Property DisplayType As eDisplayType
        Get
            Return CType(Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "DisplayType", CStr(eDisplayType.List)), eDisplayType)
        End Get
        Set(ByVal Display As eDisplayType)
            ' Setting the current value returns early, with no registry write or redesign. After a
            ' switch the list is rebuilt only if it was not bound since the last reload;
            ' RefreshList itself returns at once when the new mode is Tree.
            If Display = Me.DisplayType Then Exit Property
            Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "DisplayType", CStr(Display))
            RefreshDesign()
            If Not _ListInit Then RefreshList(True)
        End Set
    End Property

    Public Enum eDisplayType As Integer
        List = 1
        Tree = 2
    End Enum

    Public Sub New(ByVal Application As clsApplication)
        InitializeComponent()

        ' Replaces the instance created by the property initializer with the caller's; the image
        ' loading, status restore, context menu and InitForm below all use it, so this must come
        ' first.
        _Application = Application

        cmdShowList.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.mnu_listenansicht_16)
        cmdShowTree.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.mnu_baumansicht_16)
        cmdRefreshData.Image = Me.Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.mnu_aktualisieren_16)

        ' Restores size, position and state saved under cRegistryName; 800x550 centred on screen
        ' is the fallback.
        Me.Application.NetObjects.Controls.RestoreFormStatus(Me, Me.Application.Version.AppTitle, cRegistryName, 800, 550, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

        ContextMenu_Init()
        InitForm()
    End Sub

    ''' <summary>
    ''' This overload releases the selection, binding and table, then the timer, the context menu and the form itself.
    ''' </summary>
    Public Overloads Sub Dispose()
        ClearData()
        If Not _Timer Is Nothing Then _Timer.Dispose()
        If Not _ContextMenuList Is Nothing Then _ContextMenuList.Dispose()
        MyBase.Dispose()
    End Sub

    Private Sub ClearData()
        ' _IsFormLoaded is lowered only around clearing the search text, so that change does not
        ' start the debounce timer, and is then put back.
        Dim OldStatus As Boolean = _IsFormLoaded
        _IsFormLoaded = False
        txtSuchwert.Text = ""
        _IsFormLoaded = OldStatus

        'Evt. selektierte Datensaetze deselektieren
        'Muss frueher gemacht werden und vor Dataset.Clear()
        'Bei Aufruf von Table.Records.Clear() wird die hierarchie "zerschossen"; 
        'GetToTheLast_ChildRecord und Level sind dann nicht mehr richtig gefuellt!!
        lstRegionen.Table.SelectedRecords.Clear() 'Alle Datensaetze deselektieren

        'bestehendes Datenset aufraeumen
        If Not _Binding Is Nothing Then
            ' Binding and table are disposed and set to Nothing; the Regionen property then
            ' reloads from the database on its next access.
            _Binding.Dispose()
            _Binding = Nothing
        End If

        If Not _DataTable Is Nothing Then
            _DataTable.Dispose()
            _DataTable = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Builds a row-filter expression. Numeric search text is matched against the type id, any
    ''' other text as a substring of four text columns, and a non-zero combo value is ANDed in.
    ''' Example: text "Nord" and combo 2 give "(Region LIKE '%Nord%' OR Euring LIKE '%Nord%' OR Pfad
    ''' LIKE '%Nord%' OR Kuerzel LIKE '%Nord%') AND ID_Regiontyp=2"; empty text and combo 0 give "",
    ''' which leaves the binding unfiltered.
    ''' </summary>
    Private Function Filter_User() As String
        Dim Filter As New System.Text.StringBuilder
        Dim Value As String

        Value = txtSuchwert.Value
        If Value.Trim <> "" Then
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                Filter.Append("(ID_Regiontyp=" & Value & ")")
            Else
                Dim SafeValue As String = EscapeFilterValue(Value)
                Filter.Append("(")
                Filter.Append("Region LIKE '%" & SafeValue & "%'")
                Filter.Append(" OR Euring LIKE '%" & SafeValue & "%'")
                Filter.Append(" OR Pfad LIKE '%" & SafeValue & "%'")
                Filter.Append(" OR Kuerzel LIKE '%" & SafeValue & "%'")
                Filter.Append(")")
            End If
        End If

        Value = cboRegionenTyp.Value
        ' Combo value 0, which FillCombos preselects, adds no condition.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
            If CType(Value, Integer) <> 0 Then
                If Filter.Length > 0 Then Filter.Append(" AND ")
                Filter.Append("ID_Regiontyp=" & Value)
            End If
        End If

        Filter_User = Filter.ToString
    End Function

    ''' <summary>
    ''' Escapes text for a LIKE literal in a DataColumn expression: wildcards and brackets are
    ''' wrapped in brackets so they match literally, and single quotes are doubled so they cannot
    ''' end the string. Example: "50%'a" becomes "50[%]''a".
    ''' </summary>
    Private Function EscapeFilterValue(ByVal Value As String) As String
        Dim Result As New System.Text.StringBuilder
        For Each c As Char In Value
            Select Case c
                Case "["c, "]"c, "*"c, "%"c
                    Result.Append("[").Append(c).Append("]")
                Case "'"c
                    Result.Append("''")
                Case Else
                    Result.Append(c)
            End Select
        Next
        Return Result.ToString
    End Function

    ''' <summary>
    ''' Loads all non-deleted regions with up to nine ancestor names per row through chained
    ''' self-joins (Parent_1 is the direct parent, Parent_2 its parent, and so on). It then fills
    ''' the Regiontyp and Pfad columns, which the query creates only as empty string literals.
    ''' </summary>
    Private Sub FillRegionenDataTable()
        Dim SQL As New System.Text.StringBuilder
        Dim sAS As String = ""

        ' On SQL Server the alias follows the table name directly; for any other DBMS "AS " is put
        ' before each Parent alias.
        Select Case Application.Database.DBMS
            Case Standard.BaseClasses.Enums.eDBMS.eSQLServer
                'ok
            Case Else
                'Fall "FROM tblRegionen Parent_1" geht nicht
                sAS = "AS "
        End Select

        SQL.Append("SELECT tblRegionen.GUID_Region AS GUID_Region, tblRegionen.GUID_Parent AS GUID_Parent, tblRegionen.Region AS Region, tblRegionen.Kuerzel AS Kuerzel, tblRegionen.ID_Regiontyp AS ID_Regiontyp,")
        SQL.Append("tblRegionen.Flag_Valid AS Aktuell, tblRegionen.Euring AS Euring, '' AS Regiontyp, '' AS Pfad, tblRegionen.Datum_Start AS Gueltig_Ab, ")
        SQL.Append("Parent_1.Region AS Parent_1, Parent_2.Region AS Parent_2, Parent_3.Region AS Parent_3, Parent_4.Region AS Parent_4, Parent_5.Region AS Parent_5, Parent_6.Region AS Parent_6, Parent_7.Region AS Parent_7, Parent_8.Region AS Parent_8, Parent_9.Region AS Parent_9 ")
        SQL.Append("FROM tblRegionen ")
        SQL.Append("LEFT OUTER JOIN tblRegionen " & sAS & "Parent_1 ON tblRegionen.GUID_Parent = Parent_1.GUID_Region ")
        SQL.Append("LEFT OUTER JOIN tblRegionen " & sAS & "Parent_2 ON Parent_1.GUID_Parent = Parent_2.GUID_Region ")
        SQL.Append("LEFT OUTER JOIN tblRegionen " & sAS & "Parent_3 ON Parent_2.GUID_Parent = Parent_3.GUID_Region ")
        SQL.Append("LEFT OUTER JOIN tblRegionen " & sAS & "Parent_4 ON Parent_3.GUID_Parent = Parent_4.GUID_Region ")
        SQL.Append("LEFT OUTER JOIN tblRegionen " & sAS & "Parent_5 ON Parent_4.GUID_Parent = Parent_5.GUID_Region ")
        SQL.Append("LEFT OUTER JOIN tblRegionen " & sAS & "Parent_6 ON Parent_5.GUID_Parent = Parent_6.GUID_Region ")
        SQL.Append("LEFT OUTER JOIN tblRegionen " & sAS & "Parent_7 ON Parent_6.GUID_Parent = Parent_7.GUID_Region ")
        SQL.Append("LEFT OUTER JOIN tblRegionen " & sAS & "Parent_8 ON Parent_7.GUID_Parent = Parent_8.GUID_Region ")
        SQL.Append("LEFT OUTER JOIN tblRegionen " & sAS & "Parent_9 ON Parent_8.GUID_Parent = Parent_9.GUID_Region ")
        SQL.Append("WHERE tblRegionen.Flag_Deleted=0")

        ' Only the first table of the returned dataset is kept.
        _DataTable = Application.Database.GetDataset(SQL.ToString).Tables(0)
        Dim RowStr As New System.Text.StringBuilder

        ' A null type id is taken as 0 before its enum description is looked up.
        For Each Row As DataRow In _DataTable.Rows
            'Regiontyp eintragen
            Row.Item("Regiontyp") = clsEnums.GetEnumDescription(CType(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row.Item("ID_Regiontyp"), 0), clsEnums.eRegionTyp))

            'Pfad erzeugen
            RowStr.Clear()
            ' Walks from the farthest ancestor down to the direct parent and skips blank levels,
            ' so the path reads top-down and leaves out the region itself. Example: Parent_1 =
            ' "B", Parent_2 = "A" and the rest null give "A/B"; a region without a parent gets "".
            ' Ancestors beyond nine levels are not included.
            For intPos As Integer = 9 To 1 Step -1
                If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row.Item("Parent_" & intPos.ToString), "").ToString.Trim = "" Then
                    'Leer
                Else
                    If RowStr.Length > 0 Then RowStr.Append("/")
                    RowStr.Append(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Row.Item("Parent_" & intPos.ToString), "").ToString.Trim)
                End If
            Next
            Row.Item("Pfad") = RowStr.ToString
        Next
    End Sub

    ''' <summary>
    ''' Shows the active panel and only the button that switches to the other view.
    ''' </summary>
    Private Sub RefreshDesign()
        Select Case Me.DisplayType
            Case eDisplayType.List
                PanelList.Visible = True
                PanelTree.Visible = False

                cmdShowList.Visible = False
                cmdShowTree.Visible = True
            Case eDisplayType.Tree
                PanelList.Visible = False
                PanelTree.Visible = True

                cmdShowList.Visible = True
                cmdShowTree.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch with a new image list and two fixed root nodes whose Tag
    ''' GUIDs are passed to clsRegion when their children load. Each root gets a placeholder child
    ''' and is filled at once, and the second root ends up selected.
    ''' </summary>
    Private Sub InitTree()
        Dim Node As TreeNode
        Dim Regionsdaten As Tag_Regionsdaten = Nothing
        Dim Icons As New RessourcenFiles.clsRessourcen
        Dim ImgList As New ImageList
        With ImgList
            .ColorDepth = ColorDepth.Depth32Bit
            .ImageSize = New Size(16, 16)
            .Images.Add("Folder", CType(Icons.GetImage(RessourcenFiles.eIcons16.nicht_bestaetigt), Image))
        End With

        With Me.trvRegionen
            .Nodes.Clear()
            ' The old image list is detached before it is disposed, so the control never holds a
            ' disposed list.
            Dim OldImgList As ImageList = .ImageList
            .ImageList = ImgList
            OldImgList?.Dispose()
            .ImageKey = "Folder"
            .SelectedImageKey = "Folder"
            .ShowLines = False
            .ShowRootLines = True
            .ShowPlusMinus = True
            .LabelEdit = False
            .Sort()
        End With

        ' The placeholder key must be the Tag GUID plus "_EMPTY", because
        ' TreeView_UpdateNodeChilds removes it by exactly that key.
        Node = trvRegionen.Nodes.Add("{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "Räumliche Einheiten ohne Zuordnung")
        With Node
            Regionsdaten.GUID_Region = "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}"
            .ImageKey = "Folder"
            .SelectedImageKey = "Folder"
            .Tag = Regionsdaten
            .Nodes.Add("{B877B9FE-96F0-418F-8913-5F29EF85C2CB}_EMPTY", "")
        End With
        TreeView_UpdateNodeChilds(Node)

        Node = trvRegionen.Nodes.Add("{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "Räumliche Einheiten")
        With Node
            Regionsdaten.GUID_Region = "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}"
            .ImageKey = "Folder"
            .SelectedImageKey = "Folder"
            .Tag = Regionsdaten
            .Nodes.Add("{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}_EMPTY", "")
        End With
        TreeView_UpdateNodeChilds(Node)

        trvRegionen.Focus()
        trvRegionen.SelectedNode = Node
        ' From here on, typing in the search box starts the debounce timer.
        _IsFormLoaded = True
    End Sub

    ''' <summary>
    ''' Syncs a node's children with the database. It removes the placeholder, adds a node with its
    ''' own placeholder for each child clsRegion reports that is not yet present, and removes
    ''' children that are no longer reported. Existing children are left as they are, so their
    ''' loaded subtrees survive. Example: present A, B and reported A, C give A kept, C added, B
    ''' removed.
    ''' </summary>
    Private Sub TreeView_UpdateNodeChilds(ByVal oNode As TreeNode)
        Const UNGUELTIGE_EINHEIT As String = "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}"
        Dim oRegion As clsRegion = Nothing

        If oNode Is Nothing Then Exit Sub

        Dim Regionen_On_Grid_Old As New List(Of String)

        ' Captured before the children change, so the node ends in its earlier expanded or
        ' collapsed state.
        Dim bExpanded As Boolean = oNode.IsExpanded
        Dim GUID_Region As String
        Dim oChildNode As TreeNode
        Dim Daten As Tag_Regionsdaten


        With oNode
            'Regionsdaten auslesen
            Daten = CType(.Tag, Tag_Regionsdaten)

            ' The Tag GUID goes through FormatGUID_Std, like every child key built below, so key
            ' lookups compare consistently.
            GUID_Region = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Daten.GUID_Region)

            If GUID_Region.Trim = "" Then
                'Offensichtlich RootKnoten -> Abbruch
                Exit Sub
            End If

            ' Without a connection the node is left unchanged; a closed connection is opened
            ' before the children are loaded.
            If Me.Application.Database.OLEDBConnection Is Nothing Then Exit Sub

            If Me.Application.Database.OLEDBConnection.State <> System.Data.ConnectionState.Open Then Me.Application.Database.OLEDBConnection.Open()

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            trvRegionen.SuspendLayout()

            ' Lets the wait cursor appear before the child regions are loaded.
            System.Windows.Forms.Application.DoEvents()

            oRegion = New clsRegion(Me.Application, NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Region))

            'Loeschen "*_EMPTY" Node(s) entfernen
            .Nodes.RemoveByKey(GUID_Region & "_EMPTY")

            'Vorhandene Regionen auflisten
            For Each oChildNode In .Nodes
                Daten = CType(oChildNode.Tag, Tag_Regionsdaten)
                'Wenn eine Region als "Ungueltig" markiert ist so ignorieren 
                If NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Daten.GUID_Region) <> UNGUELTIGE_EINHEIT Then
                    Regionen_On_Grid_Old.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Daten.GUID_Region))
                End If
            Next

            'Vorhandene Regionen updaten bzw. neue einfuegen
            If oRegion.Childs > 0 Then
                ' Each reported child either becomes a new node or, if a node with its key exists,
                ' is struck from Regionen_On_Grid_Old, so the list ends up holding only nodes to
                ' remove.
                For x As Integer = 0 To oRegion.Childs - 1
                    If .Nodes.Find(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oRegion.ChildData(x).GUID_Region), False).Length = 0 Then
                        ' The type is added in parentheses only when it is not blank, e.g. "Region
                        ' (Regiontyp)".
                        If oRegion.ChildData(x).Regiontyp.Trim = "" Then
                            oChildNode = .Nodes.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oRegion.ChildData(x).GUID_Region), oRegion.ChildData(x).Region)
                        Else
                            oChildNode = .Nodes.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oRegion.ChildData(x).GUID_Region), oRegion.ChildData(x).Region & " (" & oRegion.ChildData(x).Regiontyp & ")")
                        End If

                        'Neue Einheit -> Einen Dummy "EMPTY" hinzufuegen
                        With oChildNode
                            Daten = New Tag_Regionsdaten
                            Daten.GUID_Region = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oRegion.ChildData(x).GUID_Region)
                            .Tag = Daten
                            .Nodes.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oRegion.ChildData(x).GUID_Region) & "_EMPTY", "")

                            'Neue Einheiten haben kein Symbol -> Symbol hinzufuegen
                            .ImageKey = "Folder"
                            .SelectedImageKey = "Folder"
                        End With
                    Else
                        Regionen_On_Grid_Old.Remove(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(oRegion.ChildData(x).GUID_Region))
                    End If
                Next
            End If

            'Sonst vorhandene Regionen die in der DB nicht mehr vorhanden sind entfernen
            For Each Region As String In Regionen_On_Grid_Old
                ' Nodes keyed with the invalid-unit GUID are never removed here.
                If NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Region) <> UNGUELTIGE_EINHEIT Then
                    .Nodes.RemoveByKey(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Region))
                End If
            Next

            'Aufgeklappten Parent-Nodes bleiben 'offen', die anderen bleiben 'zu'.
            If bExpanded Then
                .Expand()
            Else
                .Collapse()
            End If

            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            trvRegionen.ResumeLayout()
        End With
    End Sub

    ''' <summary>
    ''' Builds the list's context menu with a single item, wired to Menu_Clicked through AddressOf.
    ''' </summary>
    Private Sub ContextMenu_Init()
        Dim oControls As New Standard.Components.clsControls

        _ContextMenuList = New ContextMenuStrip
        With _ContextMenuList
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With
        With oControls
            .AddToolStripMenuItem(_ContextMenuList, cCMenu_List_ShowInTree.ToString, "In Baumansicht anzeigen", cCMenu_List_ShowInTree,
                                       Application.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.mnu_baumansicht_16),
                                       "Zeigt die jeweilige Region in der Baumansicht an", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        End With

        lstRegionen.ContextMenuStrip = _ContextMenuList
    End Sub

    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim oTag As Object = Nothing
        Dim oMenuItem As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)

        If Not oMenuItem Is Nothing Then
            oTag = oMenuItem.Tag
        End If

        ' Senders that are not menu items, and items without a numeric tag, are ignored.
        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTag) Then Exit Sub

        Dim SelectedGUID_Region As String

        Select Case CInt(oTag)
            Case cCMenu_List_ShowInTree
                'Erste selektierte Zeile
                If Not Me.lstRegionen.Table.SelectedRecords.Count = 1 Then Exit Sub

                ' Needs exactly one selected record; the GUID is read from the row through the
                ' grid's database field name for "SystemCode", and a blank value stops before the
                ' switch to tree view.
                SelectedGUID_Region = CStr(Standard.Components.clsGlobalFunctions.NZ(Me.lstRegionen.Table.SelectedRecords(0).Record.GetData().Item(Me.lstRegionen.Column_DataBaseFieldName("SystemCode")), ""))
                If SelectedGUID_Region.Trim = "" Then Exit Sub

                Me.DisplayType = eDisplayType.Tree
        End Select
    End Sub

    ''' <summary>
    ''' Binds the region table to the grid with the current filter. RefreshData=True drops binding
    ''' and table first, so Regionen queries the database again; False only re-applies Filter_User
    ''' to the rows already loaded. In tree view it returns at once without touching _ListInit.
    ''' </summary>
    Private Sub RefreshList(ByVal RefreshData As Boolean)
        Dim SelectedItems As String = ""

        If Not Me.DisplayType = eDisplayType.List Then Exit Sub

        _ListInit = False

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        ' ClearData also empties the search box, so a full reload starts with no text filter.
        If RefreshData Then ClearData()

        'Binding erzeugen
        If _Binding Is Nothing Then
            _Binding = New BindingSource
        End If
        With _Binding
            .DataSource = Me.Regionen
            .Filter = Filter_User()
        End With

        Select Case Me.DisplayType
            Case eDisplayType.List
                With Me.lstRegionen
                    .IsUseAlternatingRowColor = Me.Application.Optionen.AppSettings.IsShowGrid2Farbig
                    .IsUseGridLines = Me.Application.Optionen.AppSettings.IsShowGridLines
                    .ListItemSize = Me.Application.Optionen.ViewSettings.ListItemSize
                    .ListItemFont = Me.Application.Optionen.ViewSettings.ListItemFont
                    .IsReadOnly = True
                    .BeginUpdate()
                    ' Binding happens between BeginUpdate and the EndUpdate below; afterwards the
                    ' first record is selected, so OK has a default choice whenever rows exist.
                    .SetDataSource(_Binding, False, True)

                    .Table.SelectedRecords.Clear()
                    If .Table.Records.Count > 0 Then .Table.SelectedRecords.Add(.Table.Records(0))
                End With
        End Select

        _ListInit = True

        Me.lstRegionen.EndUpdate(True)
        Me.lstRegionen.Refresh()

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Cancel leaves _Selected_GUID_Region unchanged.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The selection is taken from whichever view is active.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Select Case Me.DisplayType
            Case eDisplayType.List
                Me.SetSelectedItemsFromList()
            Case eDisplayType.Tree
                Me.SetSelectedItemsFromTreeView()
        End Select

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FillCombos()
        With Me.cboRegionenTyp
            .Clear()
            ' ComboBoxDatasets supplies the region-type table with its value and display members;
            ' preselecting 0 means Filter_User adds no type condition.
            .SetDataSource(Me.Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Regiontypen, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), CStr(Me.Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Regiontypen)), CStr(Me.Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Regiontypen)))
            .Value = CStr(0)
        End With
    End Sub

    ''' <summary>
    ''' In list view the search box gets focus, so typing filters at once.
    ''' </summary>
    Private Sub frmSearchRegion_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If Me.DisplayType = eDisplayType.List Then
            Me.txtSuchwert.Focus()
        End If
        _IsFormLoaded = True
    End Sub

    ''' <summary>
    ''' Runs 500 ms after the last keystroke; it stops itself so it fires only once, then re-filters
    ''' the loaded table without a database query.
    ''' </summary>
    Private Sub _Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _Timer.Tick
        With _Timer
            .Stop()
            .Enabled = False
        End With

        RefreshList(False)
    End Sub

    ''' <summary>
    ''' Sets up the grid before the first binding: the two GUID columns and all nine Parent columns
    ''' are hidden, and two columns get captions with umlauts.
    ''' </summary>
    Private Sub InitList()
        With Me.lstRegionen
            .AppTitle = Me.Application.Version.AppTitle
            .RegistryName = cRegistryName

            .ShowRowHeaders = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .IsReadOnly = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeColumns = True
            .AllowUserResizeRows = False

            .AlternatingRowColor = Me.Application.System.AlternatingRowColor
            .SelectionBackColor = Me.Application.System.SelectionColor
            .ListItemSize = Me.Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Me.Application.Optionen.ViewSettings.ListItemFont

            .ExcludeColumns.Add("GUID_Region")
            .ExcludeColumns.Add("GUID_Parent")

            .ColumnCaptions_Set("Kuerzel", "Kürzel")
            .ColumnCaptions_Set("Gueltig_Ab", "Gültig ab")

            For x As Integer = 1 To 9
                .ExcludeColumns.Add("Parent_" & x.ToString)
            Next
        End With
    End Sub

    ''' <summary>
    ''' The order matters: the combo must hold its value before Filter_User runs in RefreshList, and
    ''' InitList must set up the columns before the first binding.
    ''' </summary>
    Private Sub InitForm()
        FillCombos()
        RefreshDesign()
        InitTree()
        InitList()
        RefreshList(True)
    End Sub

    Private Sub cmdShowList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdShowList.Click
        Me.DisplayType = eDisplayType.List
    End Sub

    Private Sub cmdShowTree_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdShowTree.Click
        Me.DisplayType = eDisplayType.Tree
    End Sub

    ''' <summary>
    ''' Children are synced before the node opens, so the placeholder is replaced by real nodes.
    ''' </summary>
    Private Sub trvRegionen_BeforeExpand(ByVal sender As Object, ByVal e As TreeViewCancelEventArgs) Handles trvRegionen.BeforeExpand

        If e.Node Is Nothing Then Exit Sub
        TreeView_UpdateNodeChilds(e.Node)
        Me.trvRegionen.Focus()

    End Sub

    ''' <summary>
    ''' Root nodes carry a Tag too, so OK on a root yields its fixed key GUID.
    ''' </summary>
    Private Sub SetSelectedItemsFromTreeView()
        With trvRegionen.SelectedNode
            If Not TypeOf .Tag Is Tag_Regionsdaten Then Return
            Dim Daten As Tag_Regionsdaten = CType(.Tag, Tag_Regionsdaten)
            _Selected_GUID_Region = Daten.GUID_Region
        End With
    End Sub

    ''' <summary>
    ''' With several rows selected the last valid GUID wins; values that are not GUIDs are skipped,
    ''' and if none qualifies the earlier value stays.
    ''' </summary>
    Private Sub SetSelectedItemsFromList()
        For Each SelectedValue As String In lstRegionen.SelectedValuesList("GUID_Region")
            If Not Standard.Components.clsGlobalFunctions.IsGUID(SelectedValue) Then Continue For
            _Selected_GUID_Region = SelectedValue
        Next
    End Sub

    Private Sub lstRegionen_TableControlCellDoubleClick(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableControlCellClickEventArgs) Handles lstRegionen.TableControlCellDoubleClick
        If e.Inner.MouseEventArgs.Button = MouseButtons.Left Then
            'Records starten bei Index 0, Row starten bei 1
            'Bei GridGruping bedeutet Index 0 die Spaltenbezeichnungen. Die Gridriguoing-Rows sind immer 2 oberen Records 
            'dh. Index 2 -> Record Index 0
            Dim i As Integer = e.Inner.RowIndex - 2
            ' Double clicks on the header rows give a negative index and are ignored; a record row
            ' is accepted like OK. Example: RowIndex 2 gives 0 and closes the form.
            If Not i < 0 Then
                SetSelectedItemsFromList()
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    Private Sub _ContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenuList.Opening
        ' Enabled only for exactly one selected record, the same check Menu_Clicked makes.
        _ContextMenuList.Items.Item(cCMenu_List_ShowInTree.ToString).Enabled = Me.lstRegionen.Table.SelectedRecords.Count = 1
    End Sub

    Private Sub cmdRefreshData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRefreshData.Click
        ' Reloads the list, which is skipped in tree view (then the next switch to the list reloads
        ' it), and rebuilds the tree from its roots.
        _ListInit = False
        RefreshList(True)
        InitTree()
    End Sub


    Private Sub frmSearchRegion_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Saves under the same registry name the constructor restores from.
        Me.Application.NetObjects.Controls.SaveFormStatus(Me, Me.Application.Version.AppTitle, cRegistryName)
    End Sub

    Private Sub cboRegionenTyp_ValueChanged(ByVal Sender As Object) Handles cboRegionenTyp.ValueChanged
        ' Changes in the combo re-filter at once, without the debounce used for typing.
        RefreshList(False)
    End Sub

    Private Sub txtSuchwert_ValueChanged(ByVal Sender As Object) Handles txtSuchwert.ValueChanged
        ' The _IsFormLoaded check keeps text changes made by code from starting a refresh.
        If Not _IsFormLoaded Then Exit Sub

        ReStartTimer()
    End Sub

    ''' <summary>
    ''' Restarting on each keystroke pushes the refresh back, so it runs only after 500 ms without
    ''' input; the last Interval assignment is the one that takes effect.
    ''' </summary>
    Private Sub ReStartTimer()
        'INFO: Hiermit wird das suchen erst ausgeführt, wenn 1/2 sekunde nichts passiert

        If _Timer Is Nothing Then _Timer = New Timer

        With _Timer
            .Stop()
            .Enabled = False
            .Interval = 100
            .Interval = 500
            .Enabled = True
            .Start()
        End With
    End Sub

    Private Sub lstRegionen_RefreshGrid() Handles lstRegionen.RefreshGrid
        ' A refresh request from the grid triggers a full database reload, which also clears the
        ' search text.
        RefreshList(True)
    End Sub


    ''' <summary>
    ''' Styles only group caption and group bottom caption cells that have a parent record. The
    ''' Gueltig_Ab column, matched case-insensitively, gets a fixed day/month/year format, other
    ''' columns keep their format, and text wrapping is turned off for all of them.
    ''' </summary>
    Private Sub lstRegionen_QueryCellStyleInfo(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles lstRegionen.QueryCellStyleInfo
        Dim oRecord As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord
        Dim Format As String = e.Style.Format

        If e.TableCellIdentity.Column Is Nothing Then Exit Sub

        'Formatierung von Gridgrupping-Datumsspalten sicherstellen -> z.B. "dd/MM/yyyy" = 21/12/2013
        If Not e.TableCellIdentity.TableCellType = Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.GroupCaptionCell And Not e.TableCellIdentity.TableCellType = Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.GroupBottomCaptionCell Then Exit Sub

        oRecord = CType(e.TableCellIdentity.DisplayElement.ParentRecord, Syncfusion.Windows.Forms.Grid.Grouping.GridRecord)
        If oRecord Is Nothing Then Exit Sub

        Select Case e.TableCellIdentity.Column.Name.Trim.ToLower
            Case "Gueltig_Ab".ToLower
                Format = "dd/MM/yyyy"
        End Select

        e.Style.WrapText = False
        e.Style.Format = Format
        e.Handled = True
    End Sub
End Class
