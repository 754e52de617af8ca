' Shows the species reference as a tree (trvArten) that loads lazily, and links it to the embedded
' edit control CtlReferenzEditArt. A node click, the Enter key or GotoArt passes the node's
' clsArtNodeData to that control, and the control's DataChanged event comes back here to refresh
' the matching node. Each node holds clsArtNodeData in Tag, is named by its Path, and gets one
' empty placeholder child, so BeforeExpand fetches its real children from clsReferenzEditor only
' when the node is opened. The context menu, the keys and drag & drop change taxa through
' clsReferenzEditor and then reload the affected nodes. Several actions query EOL through
' clsREST_EOL and match its taxa to local records by scientific name within one category.
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.IO
Imports System.ComponentModel
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Components




Public Class ctlReferenzEditArten

   ''' <summary>
   ''' Serves as the registry section for the last export file, and as the grid RegistryName of both
   ''' result windows this control opens (parent taxa and name duplicates).
   ''' </summary>
   Private Const cRegistryName As String = "Forms.ctlReferenzEditArten"

   ''' <summary>
   ''' Declared only for trvArten_DragOver, which sends a scroll message to the tree's window handle
   ''' so the tree scrolls while a node is dragged near its upper or lower edge.
   ''' </summary>
   Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, _
                                                                           ByVal wMsg As Integer, _
                                                                           ByVal wParam As Integer, _
                                                                           ByVal lParam As Integer) As Integer

   ''' <summary>
   ''' Set through the Application property. InitTree returns early while this field or _RefEditor
   ''' is still Nothing, so nothing in the tree is built before both are set.
   ''' </summary>
   Private _App As clsApplication
   ''' <summary>
   ''' Every database read and write in this control goes through this editor, either directly or
   ''' through its DataBase.Connection for the DLookup calls.
   ''' </summary>
   Private _RefEditor As clsReferenzEditor = Nothing
   ''' <summary>
   ''' Backing field of the ListSearch property. It stays Nothing until the first search, and the
   ''' same dialog instance is then reused by every later SearchArtEx call.
   ''' </summary>
   Private _ListSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch = Nothing
   ''' <summary>
   ''' Declared WithEvents so that _ContextMenu_Tree_Opening can set visibility and enabled state
   ''' just before the menu appears. ContextMenu_Init fills it and attaches it to trvArten.
   ''' </summary>
   Private WithEvents _ContextMenu_Tree As New ContextMenuStrip

   Public Event DataChanged()
   Public Event EditModeChanged()
   Public Event ShowLogs(ByRef Logs As DataTable, Heading As String, NoDataText As String)
   Public Event RefreshButtons()

   ''' <summary>
   ''' Return value of SearchArtEx. An empty SystemCode with ID_Art 0 means the dialog was cancelled
   ''' or nothing usable was picked, and DeleteArt aborts on exactly that empty SystemCode.
   ''' </summary>
   Public Structure udtSearchResult
      Public SystemCode As String
      Public ID_Art As Integer
   End Structure

   Public Sub New()
      ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
      InitializeComponent()

      ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

   End Sub

   ''' <summary>
   ''' Builds the search dialog on first use and keeps it for later calls. The column setup below is
   ''' done only once; only Exclude, Datatable and the header texts change per search in
   ''' SearchArtEx.
   ''' </summary>
   Private ReadOnly Property ListSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch
      Get
         If _ListSearch Is Nothing Then
            _ListSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
            ' The shared style is applied before the local settings below, so that these settings
            ' win wherever both touch the same property. _App must already be set at this point.
            _App.NetObjects.Functions.SetStyle_ListSearch(_ListSearch, _App)
            With _ListSearch
               ' Internal id and flag columns, and the plain type and status columns, are kept out
               ' of the text search. ArtenTyp and TaxaStatus are still shown through
               ' VisibleColumns.
               .ExcludeSearchColumns.Clear()
               .ExcludeSearchColumns.Add("STDTableRow")
               .ExcludeSearchColumns.Add("ID_Gruppe")
               .ExcludeSearchColumns.Add("ID_Kategorie")
               .ExcludeSearchColumns.Add("Flag_Visible")
               .ExcludeSearchColumns.Add("ID_ArtenTyp")
               .ExcludeSearchColumns.Add("ID_TaxaStatus")
               .ExcludeSearchColumns.Add("ArtenTyp")
               .ExcludeSearchColumns.Add("TaxaStatus")
               ' The result is keyed by ID_Art. SearchArtEx reads the chosen row's values by
               ' column name afterwards, so ID_Art and SystemCode must stay in the table even
               ' though the index column is hidden.
               .IndexColumn = "ID_Art"
               .HeaderTitle = "Art suchen"
               .Text = "MultiBaseCS"
               .ShowIndexColumn = False
               .SearchIndexColumn = True
               .VisibleColumns.Clear()
               .VisibleColumns.Add("SystemCode")
               .VisibleColumns.Add("Art_Deutsch")
               .VisibleColumns.Add("Art_Wissenschaftlich")
               .VisibleColumns.Add("Art_Subgenus")
               .VisibleColumns.Add("Autor")
               .VisibleColumns.Add("Synonyme")
               .VisibleColumns.Add("Art_Kuerzel")
               .VisibleColumns.Add("TaxaStatus")
               .VisibleColumns.Add("ArtenTyp")
               .ColumnCaptions.Add("Art_Deutsch", "Art Deutsch")
               .ColumnCaptions.Add("Art_Wissenschaftlich", "Art Wissenschaftlich")
               .ColumnCaptions.Add("Art_Subgenus", "Art mit Untergattung")
               .ColumnCaptions.Add("Synonyme", "Andere Schreibweise")
               .ColumnCaptions.Add("Art_Kuerzel", "Kürzel")
               .ColumnCaptions.Add("Code_EU", "EU-Code")
               .ColumnCaptions.Add("TaxaStatus", "Taxon-Status")
               .ColumnCaptions.Add("ArtenTyp", "Taxon-Typ")
               .ColumnCaptions.Add("Syscode", "SysCode")
               .ColumnCaptions.Add("Wwsyscode", "SysCode weltweit")
               .ColumnCaptions.Add("Systemcode", "SystemCode")
               .ColumnCaptions.Add("Bfncode", "BfN-Code")
               ' Single selection, because SearchArtEx reads only one SelectedValue row.
               .MultiSelect = False
            End With
         End If
         Return _ListSearch
      End Get
   End Property

   ''' <summary>
   ''' Hidden from the designer's property grid, so the application object is only ever assigned at
   ''' runtime.
   ''' </summary>
   <Browsable(False)> _
   Public Property Application As clsApplication
      Get
         Return _App
      End Get
      Set(value As clsApplication)
         ' This global Syncfusion switch is set even when value is Nothing, because it comes
         ' before the guard below.
         Syncfusion.Grouping.FieldDescriptorCollection.AllowAddRangeChangedWarning = False
         ' A Nothing assignment is ignored and leaves the previous application in place.
         If value Is Nothing Then Return
         _App = value
         ' The child edit control gets the same application before the tree is built, so that
         ' InitTree's reset of the child control already has it.
         CtlReferenzEditArt.Application = _App
         ' Rebuilds the whole tree. It only takes effect once ReferenzEditor is set as well, and
         ' setting either property again later clears the tree and reloads it from scratch.
         InitTree(False)
      End Set
   End Property

   <Browsable(False)> _
   Public Property ReferenzEditor As clsReferenzEditor
      Get
         Return _RefEditor
      End Get
      Set(value As clsReferenzEditor)
         ' As with Application, a Nothing value is ignored. The editor is handed to the child
         ' control first, and InitTree then builds the tree from it.
         If value Is Nothing Then Return
         _RefEditor = value
         CtlReferenzEditArt.ReferenzEditor = _RefEditor
         InitTree(False)
      End Set
   End Property

   ''' <summary>
   ''' Pure pass-through to the child control. This control neither stores the value nor reacts to
   ''' it.
   ''' </summary>
   Public Property ID_Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
      Get
         Return CtlReferenzEditArt.ID_Bundesland
      End Get
      Set(value As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)
         CtlReferenzEditArt.ID_Bundesland = value
      End Set
   End Property

   Public Property ID_ArtenDetailGruppe As Integer
      Get
         Return CtlReferenzEditArt.ID_ArtenDetailGruppe
      End Get
      Set(value As Integer)
         CtlReferenzEditArt.ID_ArtenDetailGruppe = value
      End Set
   End Property


   ''' <summary>
   ''' The getter reports the child control's mode. The setter only reloads data when SetNewEditMode
   ''' returns True, so setting the current mode again, or a refused mode, triggers no refresh.
   ''' </summary>
   Public Property EditMode As clsEnums.eReferenzArtEditMode
      Get
         Return CtlReferenzEditArt.EditMode
      End Get
      Set(value As clsEnums.eReferenzArtEditMode)
         If CtlReferenzEditArt.SetNewEditMode(value) Then
            CtlReferenzEditArt.RefreshData(True)
         End If
      End Set
   End Property

   ''' <summary>
   ''' Walks the tree depth first, in pre-order, starting at every root node. The flat list also
   ''' contains the empty "_EMPTY" placeholder nodes of unopened branches.
   ''' </summary>
   Private Function GetAllNodes() As List(Of TreeNode)
      Dim oReturn As New List(Of TreeNode)
      For Each oNode As TreeNode In trvArten.Nodes
         oReturn.AddRange(GetAllNodes(oNode))
      Next
      Return oReturn
   End Function

   ''' <summary>
   ''' Recursive helper: it adds the node itself, then the results for each child in display order.
   ''' For root A with children B (child C) and D, the result is A, B, C, D.
   ''' </summary>
   Private Function GetAllNodes(oNode As TreeNode) As List(Of TreeNode)
      Dim oReturn As New List(Of TreeNode)
      oReturn.Add(oNode)
      For Each oChildNode As TreeNode In oNode.Nodes
         oReturn.AddRange(GetAllNodes(oChildNode))
      Next
      Return oReturn
   End Function

   ''' <summary>
   ''' Recomputes every node's text after the display mode (ArtDisplayModus) has changed, then sorts
   ''' again and restores which nodes were open. No data is reloaded from the database for the text
   ''' itself.
   ''' </summary>
   Public Sub RefreshAllNodeText()
      Dim oData As clsArtNodeData
      Dim oExpandedNodes As New List(Of TreeNode)
      Try
         Me.UseWaitCursor = True
         Me.Cursor = Cursors.WaitCursor
         ' Lets the wait cursor appear before the possibly long loop starts. BeginUpdate then
         ' suppresses repainting until the Finally block runs.
         System.Windows.Forms.Application.DoEvents()
         trvArten.BeginUpdate()
         For Each oNode As TreeNode In GetAllNodes()
            ' The expanded state is recorded for every node before the text is changed, so that
            ' the same node objects can be opened again after sorting.
            If oNode.IsExpanded Then
               oExpandedNodes.Add(oNode)
            End If
            ' Placeholder nodes have no Tag and are skipped. Only nodes that carry clsArtNodeData
            ' get new text from GetNodeText.
            If oNode Is Nothing Then
            ElseIf oNode.Tag Is Nothing Then
            ElseIf TypeOf oNode.Tag Is clsArtNodeData Then
               oData = oNode.Tag
               oNode.Text = GetNodeText(oData)
            End If
         Next
         ' The sort uses the clsArtTreeNodeSorter that InitTree installed, so the new texts decide
         ' the new order.
         trvArten.Sort()
         trvArten.Refresh()
         ' Each Expand raises BeforeExpand, which makes UpdateNodeChilds replace that node's
         ' children with a fresh load from the editor.
         For Each oNode As TreeNode In oExpandedNodes
            oNode.Expand()
         Next
      Catch ex As Exception
         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default
         ' The exception is wrapped with a German message, and EndUpdate plus the cursor reset
         ' still run in Finally.
         Throw New Exception("Die Einträge des Artenbaumes konnten nicht aktualisiert werden.", ex)
      Finally
         trvArten.EndUpdate()
         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default
         System.Windows.Forms.Application.DoEvents()
      End Try
   End Sub

   Public Sub ShowArtLogs()
      CtlReferenzEditArt.ShowArtLogs()
   End Sub

   ''' <summary>
   ''' Rebuilds the tree's context menu from nothing on every InitTree call. Each item is registered
   ''' under its command constant (as text name and as tag), and Menu_Clicked and the Opening
   ''' handler both find items through that constant.
   ''' </summary>
   Private Sub ContextMenu_Init()
      Dim oControls As New clsControls
      With _ContextMenu_Tree
         ' Clearing the items first keeps repeated InitTree calls from stacking duplicate entries.
         .Items.Clear()
         .DropShadowEnabled = True
         .LayoutStyle = ToolStripLayoutStyle.Table
         .ShowImageMargin = True
         .ShowItemToolTips = True
      End With

      ' The name passed is the command id as text, for example "1001". The Opening handler indexes
      ' Items by that string, so the name and the constant must stay identical.
      oControls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_AddArt.ToString,
                                     "Neues Taxon hinzufügen", cCMenu_AddArt,
                                     _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Plant_Add_16x16),
                                     "Öffnet das Formular zum Erfassen eines neuen Taxons.",
                                     System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
      oControls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_DeleteArt.ToString,
                                     "Taxon löschen", cCMenu_DeleteArt,
                                     _App.NetObjects.RessourcenFiles.GetImage(eIcons16.plant_unhealthy_16x16_072024),
                                     "Löscht das ausgewählte Taxon.",
                                     System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
      oControls.AddToolStripSeparator(_ContextMenu_Tree, "", Nothing)
      oControls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_ExportData.ToString,
                                     "Exportieren", cCMenu_ExportData,
                                     _App.NetObjects.RessourcenFiles.GetImage(eIcons16.file_mdb_16x16_072024),
                                     "Exportiert den ausgewählten Knoten und alle darunter befindlichen Taxons.",
                                     System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
      oControls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_SplittGenus.ToString,
                                     "Gattungen aus Taxa erzeugen und zuordnen", cCMenu_SplittGenus,
                                     Nothing,
                                     "Erzeugt Gattungsknoten aus den enthaltenen Arten. Verteilt alle enthaltenen Arten auf die entsprechenden Gattungen. Sucht auch vorhandene Gattungen innerhalb der Kategorie.",
                                     System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
      oControls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_MoveToGenus.ToString,
                                     "Taxa zu Gattungen zuordnen", cCMenu_MoveToGenus,
                                     Nothing,
                                     "Verteilt alle enthaltenen Arten auf die entsprechenden Gattungen. Sucht vorhandene Gattungen innerhalb der Kategorie.",
                                     System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
      oControls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_EOLShowParents.ToString,
                                     "Übergeordnete Taxa anzeigen", cCMenu_EOLShowParents,
                                     Nothing,
                                     "Ermittelt übergeordnete Taxa aus dem Portal eol.org.",
                                     System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
      oControls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_EOLCheckChildTaxa.ToString,
                                     "Untergeordnete Taxa übernehmen", cCMenu_EOLCheckChildTaxa,
                                     _App.NetObjects.RessourcenFiles.GetImage(eIcons16.internetweb_16x16),
                                     "Übernimmt untergeordnete Taxa für den ausgewählten Knoten aus dem Web-Portal www.eol.org.",
                                     System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
      oControls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_EOLInsertGenus.ToString,
                                     "Gattung hinzufügen", cCMenu_EOLInsertGenus,
                                     _App.NetObjects.RessourcenFiles.GetImage(eIcons16.internetweb_16x16),
                                     "Fügt eine neue Gattung hinzu und ermittelt das Elternelement innerhalb der Kategorie über das Web-Portal www.eol.org.",
                                     System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
      oControls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_EOLCheckGenus.ToString,
                                     "Zuordnung der Gattung prüfen", cCMenu_EOLCheckGenus,
                                     _App.NetObjects.RessourcenFiles.GetImage(eIcons16.internetweb_16x16),
                                     "Prüft für eine Gattung die Lage im Baum innerhalb der Kategorie über das Web-Portal www.eol.org.",
                                     System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
      oControls.AddToolStripSeparator(_ContextMenu_Tree, "", Nothing)
      oControls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_RefreshNode.ToString,
                                     "Aktualisieren", cCMenu_RefreshNode,
                                     _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Refresh),
                                     "Aktualisiert den ausgewählten Knoten.",
                                     System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
      oControls.AddToolStripSeparator(_ContextMenu_Tree, "", Nothing)
      oControls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_CheckNamen.ToString,
                                     "Namen prüfen", cCMenu_CheckNamen,
                                     _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Text_Window_16x16),
                                     "Prüft die enthaltenen Namen auf Eindeutigkeit.",
                                     System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
      oControls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_CheckSystemCodes.ToString,
                                     "Systemcodes prüfen", cCMenu_CheckSystemCodes,
                                     _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Text_Window_16x16),
                                     "Prüft die Systemcodes und berechnet sie bei Bedarf neu.",
                                     System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
      ' The menu is attached to the tree itself, so it opens on a right click anywhere in
      ' trvArten. Because NodeMouseClick also fires for the right button, a right click on a node
      ' selects that node first.
      trvArten.ContextMenuStrip = _ContextMenu_Tree
   End Sub

   ''' <summary>
   ''' Command ids carried in each menu item's Tag. Menu_Clicked switches on them, and their text
   ''' form is the item name that the Opening handler looks up.
   ''' </summary>
   Private Const cCMenu_AddArt = 1001
   Private Const cCMenu_DeleteArt = 1002
   Private Const cCMenu_RefreshNode = 1003
   Private Const cCMenu_ExportData = 1004
   Private Const cCMenu_SplittGenus = 1005
   Private Const cCMenu_CheckSystemCodes = 1006
   Private Const cCMenu_CheckNamen = 1007
   Private Const cCMenu_EOLCheckChildTaxa = 1009
   Private Const cCMenu_EOLInsertGenus = 1010
   Private Const cCMenu_EOLCheckGenus = 1011
   Private Const cCMenu_MoveToGenus = 1012
   Private Const cCMenu_EOLShowParents = 1013


   ''' <summary>
   ''' Single handler for every tree menu item. The command id comes from the sender's Tag, or from
   ''' sTag when a caller passes one; anything that is not numeric is ignored. Each command works on
   ''' trvArten.SelectedNode, and RefreshButtons is raised afterwards so the host can update its
   ''' toolbar.
   ''' </summary>
   Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")
      Dim oObject As Object = Nothing
      ' With an empty sTag the id is read from the clicked ToolStripMenuItem's Tag. Any other
      ' sender type leaves oObject as Nothing, which fails the number check and returns.
      If sTag.Trim = "" Then
         Dim oContextMenu As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
         If Not oContextMenu Is Nothing Then oObject = oContextMenu.Tag
         If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oObject) Then Return
      Else
         If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then Return
         oObject = sTag
      End If

      ' Processes pending messages so the menu closes and repaints before a long action starts.
      System.Windows.Forms.Application.DoEvents()
      Select Case CInt(oObject)
         Case cCMenu_AddArt
            ' AddArt returns the new ID_Art or 0. Any non-zero id counts as true here and jumps to
            ' the new taxon, with its SystemCode looked up inside GotoArt.
            Dim iIDArt As Integer = AddArt(trvArten.SelectedNode)
            If iIDArt Then GotoArt("", iIDArt)
         Case cCMenu_DeleteArt
            DeleteArt(trvArten.SelectedNode)
         Case cCMenu_ExportData
            ExportNodeData(trvArten.SelectedNode)
         Case cCMenu_SplittGenus
            SplittGenus(trvArten.SelectedNode)
         Case cCMenu_MoveToGenus
            MoveToGenus(trvArten.SelectedNode)
         Case cCMenu_RefreshNode
            ' Refresh first re-reads the selected node's own data and style, then replaces its
            ' children with a fresh load.
            UpdateNodeData(trvArten.SelectedNode)
            UpdateNodeChilds(trvArten.SelectedNode)
         Case cCMenu_CheckSystemCodes
            ' After codes may have been corrected, the selected node's children are reloaded so
            ' their names and keys match the corrected codes.
            CheckSystemCodes(trvArten.SelectedNode)
            UpdateNodeChilds(trvArten.SelectedNode)
         Case cCMenu_CheckNamen
            CheckNamen(trvArten.SelectedNode)
         Case cCMenu_EOLCheckChildTaxa
            CheckEOLChildTaxa(trvArten.SelectedNode)
         Case cCMenu_EOLInsertGenus
            AddGenusFromEOL(trvArten.SelectedNode)
         Case cCMenu_EOLCheckGenus
            CheckGenusFromEOL(trvArten.SelectedNode)
         Case cCMenu_EOLShowParents
            ShowEOLParentTaxa(trvArten.SelectedNode)
      End Select
      ' Raised after every recognised or unrecognised id that passed the number check, even when
      ' the chosen action did nothing.
      RaiseEvent RefreshButtons()
   End Sub

   ''' <summary>
   ''' Pads a dotted code to at least three parts, because category and group nodes are named that
   ''' way: "5" becomes "5.0.0", "5.3" becomes "5.3.0", and "5.3.12" is returned unchanged.
   ''' </summary>
   Private Function GetSystemCode(sTemp As String) As String
      If sTemp.IndexOf(".") = -1 Then
         Return sTemp & ".0.0"
      ElseIf sTemp.IndexOf(".") = sTemp.LastIndexOf(".") Then
         Return sTemp & ".0"
      Else
         Return sTemp
      End If
   End Function

   ''' <summary>
   ''' Returns "" when nothing is selected. Otherwise it reads the SystemCode of the selected node's
   ''' clsArtNodeData.
   ''' </summary>
   Public Function GetSelectedSystemCode() As String
      If trvArten.SelectedNode Is Nothing Then Return ""
      Dim oData As clsArtNodeData = trvArten.SelectedNode.Tag
      Return oData.SystemCode
   End Function

   ''' <summary>
   ''' Same as GetSelectedSystemCode, but returns the node's Path, which is also the node's Name
   ''' used by Nodes.Find.
   ''' </summary>
   Public Function GetSelectedPath() As String
      If trvArten.SelectedNode Is Nothing Then Return ""
      Dim oData As clsArtNodeData = trvArten.SelectedNode.Tag
      Return oData.Path
   End Function

   ''' <summary>
   ''' Opens the tree down to one taxon and loads it into the edit control. It builds the node key
   ''' as SystemCode + "." + ID_Art, collapses the other category nodes, selects the node if it is
   ''' already loaded, and otherwise expands the missing ancestors from the top down so that
   ''' BeforeExpand loads each level. CancelSave is passed to the child control and set back to
   ''' False once the target has been loaded.
   ''' </summary>
   Public Sub GotoArt(SystemCode As String, ID_Art As Integer, Optional CancelSave As Boolean = False)
      Dim oData As clsArtNodeData
      Dim sSystemCodes As New List(Of String)
      Dim iPos As Integer
      Dim sTemp As String
      Dim sTemp2 As String = SystemCode
      Dim oNodes() As TreeNode
      Dim iID_Kategorie As Integer = 0

      ' The child control is given the caller's CancelSave before any selection change, so
      ' switching away from the current taxon respects it.
      CtlReferenzEditArt.CancelSave = CancelSave
      If SystemCode = "" Then
         ' Without a SystemCode it is read from tblArten by ID_Art. If the art is unknown, the key
         ' ends up as "." followed by the id, and no node is found.
         SystemCode = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "SystemCode", "tblArten", "ID_Art=" & ID_Art, 0, Nothing, True), "")
         sTemp2 = SystemCode
      End If
      If Not (sTemp2 = CStr(ID_Art) OrElse sTemp2.EndsWith("." & ID_Art)) Then
         sTemp2 = SystemCode & "." & ID_Art
      End If
      iPos = sTemp2.IndexOf(".")
      sTemp = sTemp2.Substring(0, iPos)
      If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTemp.Trim) Then iID_Kategorie = CInt(sTemp.Trim)
      ' Categories 1 to 7 are tried by their node names "1.0.0" to "7.0.0". Every open one other
      ' than the target's category is collapsed, so the tree shows only the branch being opened.
      If iID_Kategorie > 0 Then
         For i As Integer = 1 To 7
            If i = iID_Kategorie Then Continue For
            If trvArten.Nodes.Find(i.ToString & ".0.0", True).Length > 0 Then
               If trvArten.Nodes.Find(i.ToString & ".0.0", True)(0).IsExpanded Then
                  trvArten.Nodes.Find(i.ToString & ".0.0", True)(0).Collapse()
                  System.Windows.Forms.Application.DoEvents()
               End If
            End If
         Next
      End If

      ' Fast path: the node is already loaded, so it is selected, scrolled to the top and handed
      ' to the edit control without any expanding.
      If trvArten.Nodes.Find(sTemp2, True).Length > 0 Then trvArten.SelectedNode = trvArten.Nodes.Find(sTemp2, True)(0)
      If trvArten.Nodes.Find(sTemp2, True).Length > 0 Then
         trvArten.TopNode = trvArten.Nodes.Find(sTemp2, True)(0)
         oData = trvArten.Nodes.Find(sTemp2, True)(0).Tag
         CtlReferenzEditArt.SetNewArtNode(oData)
         CtlReferenzEditArt.RefreshData(True)
         CtlReferenzEditArt.CancelSave = False
      Else

         sTemp = sTemp2
         Do Until False
            iPos = sTemp.LastIndexOf(".")
            If iPos = -1 Then Exit Do
            sTemp = sTemp.Substring(0, iPos)
            sSystemCodes.Insert(0, GetSystemCode(sTemp))
            If trvArten.Nodes.Find(GetSystemCode(sTemp), True).Length > 0 Then
               Exit Do
            End If
         Loop
         ' Opens the ancestors in order, which loads the next level each time. An already open
         ' ancestor has its children reloaded instead, because Expand would not fire BeforeExpand
         ' again. If a code is still not found after its parent was opened, the method gives up
         ' without selecting anything.
         For Each sCode As String In sSystemCodes
            oNodes = trvArten.Nodes.Find(sCode, True)
            If oNodes.Length = 0 Then Exit Sub
            If oNodes(0).IsExpanded Then
               UpdateNodeChilds(oNodes(0))
            Else
               oNodes(0).Expand()
            End If
         Next
         ' Selection and loading repeat the fast path. If the target is still missing after all
         ' ancestors were opened, nothing is selected and CancelSave stays as the caller set it.
         If trvArten.Nodes.Find(sTemp2, True).Length > 0 Then
            trvArten.SelectedNode = trvArten.Nodes.Find(sTemp2, True)(0)
            trvArten.TopNode = trvArten.SelectedNode
            oData = trvArten.SelectedNode.Tag
            CtlReferenzEditArt.SetNewArtNode(oData)
            CtlReferenzEditArt.RefreshData(True)
            CtlReferenzEditArt.CancelSave = False
         End If
      End If
   End Sub

   ''' <summary>
   ''' Shows the shared art search dialog over the reference arts of one category (optionally only
   ''' public ones), without the art ExcludeIDArt, and returns the chosen SystemCode and ID_Art.
   ''' Cancel, an empty selection, or a non-numeric selected value all return the empty result
   ''' (SystemCode "", ID_Art 0).
   ''' </summary>
   Public Overloads Function SearchArtEx(Optional ExcludeIDArt As Integer = 0, Optional Title As String = "Art suchen", Optional ID_Kategorie As clsEnums.eKategorie = 0, Optional IsOnlyPublicArten As Boolean = False) As udtSearchResult
      Dim iRet As udtSearchResult = Nothing
      Dim sID As String
      Try
         Me.UseWaitCursor = True
         Me.Cursor = Cursors.WaitCursor
         iRet.ID_Art = 0
         iRet.SystemCode = ""
         ' Because the dialog is reused, Exclude, Datatable and both header texts are set on every
         ' call. Values from a previous search would otherwise remain.
         With ListSearch
            .Exclude = ExcludeIDArt.ToString
            .Datatable = _RefEditor.Arten_GetDataTable_Artensuche(IsOnlyPublicArten, ID_Kategorie)
            ' With the default title the category description is added to the header, for example
            ' "Art suchen - <category>". With a custom title the category moves to the description
            ' line instead.
            If Title <> "Art suchen" Then
               .HeaderTitle = Title
               .HeaderDescription = clsEnums.GetEnumDescription(ID_Kategorie).ToString
            Else
               .HeaderTitle = Title & " - " & clsEnums.GetEnumDescription(ID_Kategorie).ToString
               .HeaderDescription = ""
            End If
         End With
         ' The wait cursor shown while the data table was loaded is reset before the modal dialog
         ' opens.
         Me.Cursor = Cursors.Default
         If ListSearch.ShowDialog = DialogResult.OK Then
            If ListSearch.SelectedValues.Count = 0 Then Return iRet
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(ListSearch.SelectedValue) Then Return iRet
            ' Both values are read by column name from the selected row. An ID_Art that is not
            ' numeric leaves ID_Art at 0 while SystemCode is still returned.
            iRet.SystemCode = ListSearch.SelectedValue("SystemCode")
            sID = ListSearch.SelectedValue("ID_Art")
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sID) Then iRet.ID_Art = CInt(sID) Else iRet.ID_Art = 0
            Return iRet
         Else
            Return iRet
         End If
      Catch ex As Exception
         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default
         Throw New Exception("Die Artensuche war nicht erfolgreich.", ex)
      Finally
         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default
      End Try
   End Function

   ''' <summary>
   ''' Clears the tree and loads only the top level from the reference editor, then resets the edit
   ''' control to an empty node. It does nothing until both Application and ReferenzEditor are set,
   ''' and it also rebuilds the context menu each time. Failures are rethrown wrapped in a German
   ''' message.
   ''' </summary>
   Public Sub InitTree(CancelSave As Boolean)
      Dim oNode As TreeNode
      Dim oData As clsArtNodeData
      Try
         If _App Is Nothing Then Return
         If _RefEditor Is Nothing Then Return

         ' The child control holds CancelSave only for the duration of this rebuild. Finally sets
         ' it back to False on every path, including an early Return.
         CtlReferenzEditArt.CancelSave = CancelSave
         ' The menu is rebuilt here because its icons come from _App, which is guaranteed to be
         ' set at this point.
         ContextMenu_Init()
         With trvArten
            .Nodes.Clear()
            .ShowLines = True
            .ShowRootLines = True
            .ShowPlusMinus = True
            .LabelEdit = False
            .AllowDrop = True
            .ImageList = _App.NetObjects.Functions.GetArtenNodeImageList(_App)
            .Font = _App.Optionen.ViewSettings.ListFont
            ' The sorter is installed before any nodes exist. Calling Sort makes the sorter
            ' active, so nodes added later are placed by it.
            .TreeViewNodeSorter = New clsArtTreeNodeSorter
            .Sort()
         End With

         ' A blank clsArtNodeData with only Table = tblArten acts as the parent whose children are
         ' the top-level nodes.
         oData = New clsArtNodeData
         oData.Table = clsTables.eTables.tblArten

         ' Top-level nodes get a fixed yellow ball image instead of the style from
         ' GetArtenNodeStyle that deeper nodes receive. UpdateNodeData later replaces it with the
         ' computed style when such a node is refreshed.
         For Each oChildData As clsArtNodeData In _RefEditor.Arten_GetArtenChildNodes(oData)
            oNode = New TreeNode(GetNodeText(oChildData))
            oNode.Tag = oChildData
            oNode.Name = oChildData.Path
            trvArten.Nodes.Add(oNode)
            With oNode
               ' The empty placeholder child makes the node show a plus sign. On expansion,
               ' UpdateNodeChilds clears it and loads the real children. Its name, Path +
               ' "_EMPTY", never equals a real Path, so Nodes.Find by Path never returns it.
               .Nodes.Add(oChildData.Path & "_EMPTY", "")
               .ImageKey = "Ball_Glass_Yellow"
               .SelectedImageKey = "Ball_Glass_Yellow"
            End With
         Next

         ' An empty node is passed to the edit control, so after a rebuild no earlier taxon stays
         ' loaded in the editor.
         oData = New clsArtNodeData
         CtlReferenzEditArt.SetNewArtNode(oData)
         CtlReferenzEditArt.RefreshData(False)
      Catch ex As System.Exception
         Throw New Exception("Der Artenbaum konnte nicht initialisiert werden.", ex)
      Finally
         CtlReferenzEditArt.CancelSave = False
      End Try
   End Sub

   ''' <summary>
   ''' Chooses which name field labels a node according to the global ArtDisplayModus option. Any
   ''' mode not listed falls back to the scientific name with author. A Nothing node gives "".
   ''' </summary>
   Private Function GetNodeText(oData As clsArtNodeData) As String
      If oData Is Nothing Then Return ""
      Select Case _App.Optionen.Options.ArtDisplayModus
         Case clsEnums.eArtDisplayModus.Art_Deutsch
            Return oData.Art_Deutsch
         Case clsEnums.eArtDisplayModus.Art_Subgenus
            Return oData.Art_Subgenus
         Case clsEnums.eArtDisplayModus.Art_Subgenus_Autor
            Return oData.Art_Subgenus_Autor
         Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich
            Return oData.Art_Wissenschaftlich
         Case clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
            Return oData.Art_Wissenschaftlich_Autor
         Case Else
            Return oData.Art_Wissenschaftlich_Autor
      End Select
   End Function

   ''' <summary>
   ''' Replaces all children of oNode with a fresh load from the reference editor. Each child gets
   ''' its text, its Path as Name, a placeholder grandchild and the style GetArtenNodeStyle computes
   ''' from ID_Art, ID_ArtenTyp and ID_TaxaStatus. Nodes without clsArtNodeData, such as
   ''' placeholders, are ignored.
   ''' </summary>
   Private Sub UpdateNodeChilds(oNode As TreeNode)
      Dim oNodeStyle As BaseClasses.clsFunctions.udtNodeStyle
      Dim oNewNode As TreeNode
      Try
         If oNode Is Nothing Then Return
         If Not TypeOf oNode.Tag Is clsArtNodeData Then Return
         Me.UseWaitCursor = True
         Me.Cursor = Cursors.WaitCursor
         trvArten.BeginUpdate()

         ' Clearing first drops both the placeholder and any stale children, so opening a node
         ' always shows the current database state. Earlier expansion state below this node is
         ' lost.
         oNode.Nodes.Clear()

         For Each oChildData As clsArtNodeData In _RefEditor.Arten_GetArtenChildNodes(oNode.Tag)
            oNewNode = New TreeNode(GetNodeText(oChildData))
            oNewNode.Tag = oChildData
            oNewNode.Name = oChildData.Path
            oNode.Nodes.Add(oNewNode)
            With oNewNode
               ' Every loaded child gets a placeholder, even a leaf, so a plus sign appears until
               ' the user opens it and an empty load clears it.
               .Nodes.Add(oChildData.Path & "_EMPTY", "")
               ' The style returned here supplies image, colour and font style. The font is
               ' derived from the tree's font, so a changed list font applies to nodes loaded
               ' afterwards.
               oNodeStyle = _App.NetObjects.Functions.GetArtenNodeStyle(oChildData.ID_Art, oChildData.ID_ArtenTyp, oChildData.ID_TaxaStatus)
               .ImageKey = oNodeStyle.ImageKey
               .SelectedImageKey = oNodeStyle.ImageKey
               .ForeColor = oNodeStyle.FontColor
               .NodeFont = New Drawing.Font(trvArten.Font, oNodeStyle.FontStyle)
            End With
         Next

      Catch ex As System.Exception
         Throw New Exception("Untergeordnete Knoten (Arten) konnte nicht aktualisiert werden.", ex)
      Finally
         trvArten.EndUpdate()
         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default
      End Try
   End Sub

#Region "   Lädt die Unterknoten, wenn der Baumknoten ausgeklappt wird."

   ''' <summary>
   ''' Every expansion, including programmatic ones from GotoArt, RefreshAllNodeText and
   ''' CheckGenusFromEOL, reloads the node's children from the database before they are shown. Focus
   ''' is returned to the tree afterwards.
   ''' </summary>
   Private Sub trvArten_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles trvArten.BeforeExpand
      If e.Node Is Nothing Then Return
      UpdateNodeChilds(e.Node)
      trvArten.Focus()
   End Sub

#End Region

#Region "   Drag & Drop"

   ''' <summary>
   ''' Decides whether a dragged node may become a child of the target. It is used both for the live
   ''' feedback in DragOver and again before the real move, and every rule must pass.
   ''' </summary>
   Private Function CanDrop(oDataSource As clsArtNodeData, oDataTarget As clsArtNodeData) As Boolean
      If oDataSource.Table <> clsTables.eTables.tblArten Then Return False
      ' Dropping a node onto itself, or onto a target that is not inside a group (ID_Gruppe 0), is
      ' refused.
      If oDataSource.Path = oDataTarget.Path Then Return False
      If oDataTarget.ID_Gruppe = 0 Then Return False
      If oDataTarget.Table = clsTables.eTables.tblArten Then
         Dim sNew As String = oDataTarget.Path & "."
         Dim sSearch As String = oDataSource.Path & "."
         If sNew.Contains(sSearch) Then Return False
      End If
      ' A synonym can only be placed under a real taxon (target ID_Art other than 0), and nothing
      ' can be placed under a synonym.
      If oDataSource.ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaSynonym AndAlso oDataTarget.ID_Art = 0 Then Return False
      If oDataTarget.ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaSynonym Then Return False
      ' For non-synonyms the source's type value must be at least the target's. For example, a
      ' source of type value 30 may go under a target of 20 or 30, but not under 40.
      If Not oDataSource.ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaSynonym Then
         If oDataSource.ID_ArtenTyp < oDataTarget.ID_ArtenTyp Then Return False
      End If
      ' The user must be allowed to edit the source. For the target, Arten_CanEdit is called with
      ' True when the target is not a taxon (ID_Art 0), the same flag that AddArt uses for the
      ' node a new taxon goes into.
      If Not _RefEditor.Arten_CanEdit(oDataSource, False) Then Return False
      If Not oDataTarget.ID_Art = 0 Then
         If Not _RefEditor.Arten_CanEdit(oDataTarget, False) Then Return False
      Else
         If Not _RefEditor.Arten_CanEdit(oDataTarget, True) Then Return False
      End If
      Return True
   End Function

   ''' <summary>
   ''' Runs a drop: it rechecks CanDrop, asks for confirmation showing "source -&gt; target (type)",
   ''' saves the new parent through the editor, then removes the old tree node and adds a freshly
   ''' read node under the target. It exits silently when the target is already the parent or the
   ''' target carries no clsArtNodeData.
   ''' </summary>
   Private Sub MoveNode(oDataSource As clsArtNodeData, oNodeTarget As TreeNode)
      Dim oDataTarget As clsArtNodeData
      Dim sParent As String = ""
      Dim oNode As TreeNode
      Dim oStyle As BaseClasses.clsFunctions.udtNodeStyle
      Dim sb As New Text.StringBuilder
      If oNodeTarget Is Nothing Then Exit Sub
      If oNodeTarget.Tag Is Nothing Then Exit Sub
      If Not TypeOf oNodeTarget.Tag Is clsArtNodeData Then Exit Sub
      oDataTarget = oNodeTarget.Tag
      ' The current parent's SystemCode is read from tblArten by ID_Parent. If it equals the
      ' target's SystemCode, the source already sits there and nothing happens.
      sParent = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "SystemCode", "tblArten", "ID_Art=" & oDataSource.ID_Parent, 0, Nothing, True), "")
      If sParent.Trim = oDataTarget.SystemCode.Trim Then Exit Sub
      If Not CanDrop(oDataSource, oDataTarget) Then Exit Sub
      ' A negative ID_Gruppe marks a group that has not been published yet. CanDrop allows such
      ' targets, so this check gives the user an explicit message instead.
      If oDataTarget.ID_Gruppe < 0 Then
         MessageBox.Show("Die Daten konnten nicht gespeichert werden, da die Ziel-Artengruppe noch nicht veröffentlicht ist.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
         Exit Sub
      End If
      ' For example: "Carabus auratus / Goldlaufkäfer -> Carabus (Gattung)". The German name is
      ' left out when it only repeats the scientific name, ignoring case, and the type is added
      ' only when the target has one.
      sb.Append(oDataSource.Art_Wissenschaftlich.Trim)
      If oDataSource.Art_Wissenschaftlich.Trim.ToLower <> oDataSource.Art_Deutsch.Trim.ToLower Then
         sb.Append(" / " & oDataSource.Art_Deutsch.Trim)
      End If
      sb.Append(" -> ")
      sb.Append(oDataTarget.Art_Wissenschaftlich.Trim)
      If oDataTarget.Art_Wissenschaftlich.Trim.ToLower <> oDataTarget.Art_Deutsch.Trim.ToLower Then
         sb.Append(" / " & oDataTarget.Art_Deutsch.Trim)
      End If
      If oDataTarget.ID_ArtenTyp > 0 Then
         sb.Append(" (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.ArtenTyp, _
                                                              oDataTarget.ID_ArtenTyp, clsEnums.eSprache.German) & ")")
      End If
      Select Case clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS",
                                                    "Möchten Sie dieses Taxon wirklich verschieben?",
                                                    Microsoft.Samples.TaskDialogIcon.Warning, sb.ToString,
                                                    Microsoft.Samples.TaskDialogCommonButtons.Ok Or Microsoft.Samples.TaskDialogCommonButtons.Cancel,
                                                    "", 200UI, "", Microsoft.Samples.TaskDialogIcon.Information)
         Case clsGlobalFunctions.AKTaskDialogCommonButtons.OK
            ' Only a successful save changes the tree. On failure the old node stays where it was.
            If Not _RefEditor.Arten_SetNewParent(oDataSource, oDataTarget) Then
               Me.UseWaitCursor = False
               Me.Cursor = Cursors.Default
               MessageBox.Show("Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
               ' The node is found under its old Path and detached from its parent.
               If Not trvArten.Nodes.Find(oDataSource.Path, True).Length = 0 Then
                  oNode = trvArten.Nodes.Find(oDataSource.Path, True)(0)
                  If Not oNode Is Nothing Then oNode.Parent.Nodes.Remove(oNode)
               End If
               ' The source is re-read by ID_Art because the move changes its Path. The new node
               ' must be named by the new Path so that later Find calls and GotoArt can locate it.
               oDataSource = _RefEditor.Arten_ArtenNode(oDataSource.ID_Art)
               oNode = New TreeNode(GetNodeText(oDataSource))
               oNode.Tag = oDataSource
               oNode.Name = oDataSource.Path
               ' The moved node is added directly under the target, with the same placeholder and
               ' style that UpdateNodeChilds gives children. The target's other children are not
               ' reloaded.
               oNodeTarget.Nodes.Add(oNode)
               With oNode
                  .Nodes.Add(oDataSource.Path & "_EMPTY", "")
                  oStyle = _App.NetObjects.Functions.GetArtenNodeStyle(oDataSource.ID_Art, oDataSource.ID_ArtenTyp, oDataSource.ID_TaxaStatus)
                  .ImageKey = oStyle.ImageKey
                  .SelectedImageKey = oStyle.ImageKey
                  .ForeColor = oStyle.FontColor
                  .NodeFont = New Drawing.Font(trvArten.Font, oStyle.FontStyle)
               End With
               RaiseEvent RefreshButtons()
            End If
      End Select
   End Sub

   ''' <summary>
   ''' Completes a drag started in trvArten_ItemDrag. The node under the drop point becomes the
   ''' target, and the payload is read under the full type name of clsArtNodeData. Any exception
   ''' from MoveNode is rethrown wrapped in a German message.
   ''' </summary>
   Private Sub trvArten_DragDrop(sender As Object, e As DragEventArgs) Handles trvArten.DragDrop
      Try
         Dim oNode As TreeNode = trvArten.GetNodeAt(trvArten.PointToClient(New Point(e.X, e.Y)))
         If oNode Is Nothing Then Exit Sub
         If oNode.Tag Is Nothing Then Exit Sub
         If Not TypeOf oNode.Tag Is clsArtNodeData Then Exit Sub
         ' DoDragDrop in ItemDrag passed the clsArtNodeData object itself, and WinForms stores
         ' such an object under its type's full name. This format string must therefore match the
         ' class's namespace exactly.
         If Not e.Data.GetDataPresent("NORNERIO.MultiBaseCS.BaseClasses.clsArtNodeData") Then Exit Sub
         Dim oData As clsArtNodeData = TryCast(e.Data.GetData("NORNERIO.MultiBaseCS.BaseClasses.clsArtNodeData"), clsArtNodeData)
         MoveNode(oData, oNode)
      Catch ex As Exception
         Throw New Exception("Die Aktion «Drag & Drop» konnte nicht erfolgreich ausgeführt werden.", ex)
      End Try
   End Sub

#End Region

#Region "   O150 / O152a - Gattungen aus Taxa erzeugen"

   ''' <summary>
   ''' Moves every child below Gattung rank into the existing genus named by the first word of its
   ''' scientific name. The genus is looked up in tblArten within the node's category. Children that
   ''' are not below Gattung, have an empty name or have no matching genus are counted as errors and
   ''' skipped. Afterwards the node's children are reloaded and the number of moved taxa is shown.
   ''' </summary>
   Private Sub MoveToGenus(oNode As TreeNode)
      Dim oNodeData As clsArtNodeData
      Dim oDataTarget As clsArtNodeData
      Dim oChildNodes As List(Of clsArtNodeData)
      Dim ID_ParentTarget As Integer
      Dim sGenus As String
      Dim sTemp() As String
      Dim iUpdate As Integer = 0
      Dim iError As Integer = 0

      If oNode Is Nothing Then Exit Sub
      If oNode.Tag Is Nothing Then Exit Sub
      If Not TypeOf oNode.Tag Is clsArtNodeData Then Exit Sub
      oNodeData = oNode.Tag

      oChildNodes = _RefEditor.Arten_GetArtenChildNodes(oNode.Tag)
      For Each oArtNodeData As clsArtNodeData In oChildNodes
         ' Only child types with a value above Gattung are moved. A child that is itself a
         ' Gattung, or of a higher rank, counts in iError.
         If oArtNodeData.ID_ArtenTyp > clsEnums.eArtenTyp.Gattung Then
            ID_ParentTarget = 0
            sGenus = oArtNodeData.Art_Wissenschaftlich.Trim
            If sGenus = "" Then
               iError += 1
               Continue For
            End If
            ' The genus is the first space-separated word. For "Carabus auratus" the lookup uses
            ' "CARABUS".
            sTemp = sGenus.Split(" ")
            If sTemp.Length = 0 Then
               iError += 1
               Continue For
            End If
            ' Finds a Gattung record with that name in the same category, ignoring case. The name
            ' is used as a LIKE pattern without wildcards, so it matches the whole name. Single
            ' quotes are doubled so they stay inside the SQL string literal.
            ID_ParentTarget = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "ID_Art",
                                                                "tblArten",
                                                                "ID_ArtenTyp=" & CInt(clsEnums.eArtenTyp.Gattung) &
                                                                " AND UPPER(Art_wissenschaftlich) LIKE '" &
                                                                sTemp(0).Trim.ToUpper.Replace("'", "''") & "' AND ID_Kategorie=" &
                                                                oNodeData.ID_Kategorie, 0, Nothing, True),
                                 0)
            If ID_ParentTarget = 0 Then
               iError += 1
               Continue For
            Else
               oDataTarget = _RefEditor.Arten_ArtenNode(ID_ParentTarget)
            End If

            If _RefEditor.Arten_SetNewParent(oArtNodeData, oDataTarget) Then
               iUpdate += 1
            Else
               iError += 1
            End If

         Else
            iError += 1
            Continue For
         End If
      Next
      ' The node's children are reloaded even when nothing moved, so the tree reflects whatever
      ' Arten_SetNewParent did.
      UpdateNodeChilds(oNode)
      ' Only the moved count is reported. iError is collected but never shown.
      Select Case iUpdate
         Case 0
            MessageBox.Show("Es wurden keine Taxa verschoben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
         Case 1
            MessageBox.Show("Es wurde 1 Taxa verschoben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
         Case Else
            MessageBox.Show("Es wurden " & iUpdate & " Taxa verschoben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
      End Select
   End Sub

   ''' <summary>
   ''' Groups the node's direct children under genus nodes. It collects the distinct first words of
   ''' all children below Gattung rank, maps each word to an existing Gattung (first among the
   ''' node's children, then anywhere in the category), creates the ones still missing under this
   ''' node, and then moves each child below Gattung into its genus. The dictionary keys are
   ''' uppercased words, so matching ignores case.
   ''' </summary>
   Private Sub SplittGenus(oNode As TreeNode)
      Dim oNodeData As clsArtNodeData
      Dim oChildNodes As List(Of clsArtNodeData)
      Dim oData As clsArtNodeData
      Dim oDataTarget As clsArtNodeData
      Dim lGenus As New List(Of String)
      Dim dGenus As New Dictionary(Of String, clsArtNodeData)
      Dim sGenus As String
      Dim sTemp() As String
      Dim ID_Secundum As Integer
      Dim ID_ParentTarget As Integer

      If oNode Is Nothing Then Exit Sub
      If oNode.Tag Is Nothing Then Exit Sub
      If Not TypeOf oNode.Tag Is clsArtNodeData Then Exit Sub
      oNodeData = oNode.Tag

      ' New genera inherit the ID_Secundum stored for this node's own record. For a node without
      ' an ID_Art record the lookup finds no row.
      ID_Secundum = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "ID_Secundum",
                                                      "tblArten", "ID_Art=" & oNodeData.ID_Art, 0, Nothing, True), 0)

      oChildNodes = _RefEditor.Arten_GetArtenChildNodes(oNode.Tag)

      ' First pass: distinct uppercased genus words from children below Gattung rank. "Carabus
      ' auratus" and "carabus nemoralis" both give "CARABUS".
      For Each oArtNodeData As clsArtNodeData In oChildNodes
         If oArtNodeData.ID_ArtenTyp > clsEnums.eArtenTyp.Gattung Then
            sGenus = oArtNodeData.Art_Wissenschaftlich.Trim
            If sGenus = "" Then Continue For
            sTemp = sGenus.Split(" ")
            If sTemp.Length = 0 Then Continue For
            If Not lGenus.Contains(sTemp(0).Trim.ToUpper) Then lGenus.Add(sTemp(0).Trim.ToUpper)
         End If
      Next

      ' Second pass: genus children already present under this node are registered by their full
      ' uppercased name. If two carry the same name, the first one seen wins.
      For Each oArtNodeData As clsArtNodeData In oChildNodes
         If oArtNodeData.ID_ArtenTyp = clsEnums.eArtenTyp.Gattung Then
            sGenus = oArtNodeData.Art_Wissenschaftlich.Trim.ToUpper
            If dGenus.ContainsKey(sGenus.Trim.ToUpper) Then Continue For
            dGenus.Add(sGenus.Trim.ToUpper, oArtNodeData)
         End If
      Next

      ' Genus words not found among the children are looked up in tblArten as a Gattung of the
      ' same category. Such a genus may sit elsewhere in the tree, and species are then moved
      ' there.
      For Each sKey As String In lGenus
         If dGenus.ContainsKey(sKey.Trim.ToUpper) Then Continue For
         ID_ParentTarget = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "ID_Art",
                                                             "tblArten",
                                                             "ID_ArtenTyp=" & CInt(clsEnums.eArtenTyp.Gattung) &
                                                             " AND UPPER(Art_wissenschaftlich) LIKE '" &
                                                             sKey.Trim.ToUpper.Replace("'", "''") & "' AND ID_Kategorie=" & oNodeData.ID_Kategorie,
                                                             0, Nothing, True),
                              0)
         If ID_ParentTarget > 0 Then
            oDataTarget = _RefEditor.Arten_ArtenNode(ID_ParentTarget)
            dGenus.Add(sKey.Trim.ToUpper, oDataTarget)
         End If
      Next

      ' Any word still unmatched becomes a new valid Gattung directly under this node. It uses the
      ' same text as both German and scientific name, and the node's ID_Secundum.
      For Each sKey As String In lGenus
         If Not dGenus.ContainsKey(sKey.Trim.ToUpper) Then
            ' The word is written with a capital first letter and the rest in lower case:
            ' "CARABUS" becomes "Carabus".
            sGenus = sKey.Substring(0, 1).ToUpper & sKey.Substring(1).ToLower
            ID_ParentTarget = _RefEditor.Arten_AddNew(oNodeData, sGenus, sGenus, "", "", _
                                                      clsEnums.eArtenTyp.Gattung, ID_Secundum, _
                                                      clsEnums.eTaxaStatus.TaxaGueltig)
            oDataTarget = _RefEditor.Arten_ArtenNode(ID_ParentTarget)
            dGenus.Add(sKey.Trim.ToUpper, oDataTarget)
         End If
      Next

      ' The children are read again so the final moves work on current data after the new genera
      ' were added. Genus nodes themselves are not moved, because the type check again admits only
      ' children below Gattung.
      oChildNodes = _RefEditor.Arten_GetArtenChildNodes(oNode.Tag)
      For Each oArtNodeData As clsArtNodeData In oChildNodes
         If oArtNodeData.ID_ArtenTyp > clsEnums.eArtenTyp.Gattung Then
            sGenus = oArtNodeData.Art_Wissenschaftlich.Trim
            If sGenus = "" Then Continue For
            sTemp = sGenus.Split(" ")
            If sTemp.Length = 0 Then Continue For
            If dGenus.ContainsKey(sTemp(0).Trim.ToUpper) Then
               oData = dGenus.Item(sTemp(0).Trim.ToUpper)
               _RefEditor.Arten_SetNewParent(oArtNodeData, oData)
            End If
         End If
      Next
      UpdateNodeChilds(oNode)
   End Sub

#End Region

   ''' <summary>
   ''' Exports the selected node and everything below it into an Access .mdb file chosen by the
   ''' user, through Do_ExportData. It remembers the last file in the registry so the next save
   ''' dialog opens in the same folder. A failed export is reported and nothing is rethrown.
   ''' </summary>
   Private Sub ExportNodeData(oNode As TreeNode)
      Dim oData As clsArtNodeData = Nothing
      Dim saveFile As New SaveFileDialog
      Dim sFilePath As String
      Dim sStartPath As String
      Dim sName As String
      Dim sPath As String
      If oNode Is Nothing Then Exit Sub
      If oNode.Tag Is Nothing Then Exit Sub
      If Not TypeOf oNode.Tag Is clsArtNodeData Then Exit Sub
      oData = oNode.Tag
      ' Characters that could upset the file name are adjusted: "A/B (C) d'e, F" becomes "A-B C de
      ' F" ("/" to "-", quote and parentheses removed, comma to space).
      sName = oData.Art_Wissenschaftlich_Autor.Replace("/", "-").Replace("'", "").Replace("(", "").Replace(")", "").Replace(",", " ")
      With saveFile
         .Filter = "Microsoft Access-Datenbanken (*.mdb)|*.mdb"
         .FilterIndex = 1
         ' Only the folder of the stored file is used as the start directory. With nothing stored
         ' the start directory stays empty.
         sStartPath = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportMDBFile", "")
         If Not sStartPath = "" Then
            Dim fi As New System.IO.FileInfo(sStartPath)
            sStartPath = fi.DirectoryName
         End If
         .InitialDirectory = sStartPath
         .FileName = "MBCS_Artenliste_" & sName
         .Title = "Artenliste exportieren"
         .CheckPathExists = True
         .RestoreDirectory = True
         .DefaultExt = "*.mdb"
         If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
         sFilePath = .FileName
      End With
      If sFilePath = "" Then Exit Sub
      ' The path is stored before the export runs, so it is kept even when the export then fails.
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportMDBFile", sFilePath)
      ' The export scope is a dotted path. A category node (no taxon, no group) exports
      ' "Kategorie", for example "2"; a group node exports "Kategorie.Gruppe", for example "2.4";
      ' a taxon node exports its own Path.
      If (oData.ID_Art = 0) Then
         If oData.ID_Gruppe > 0 Then
            sPath = oData.ID_Kategorie & "." & oData.ID_Gruppe
         Else
            sPath = oData.ID_Kategorie
         End If
      Else
         sPath = oData.Path
      End If
      If Not _RefEditor.Do_ExportData(sFilePath, sPath) Then
         MessageBox.Show("Die Artenliste konnte nicht exportiert werden.", _App.Version.AppTitle,
                         MessageBoxButtons.OK, MessageBoxIcon.Warning)
      End If
   End Sub

   ''' <summary>
   ''' Lists the parent taxa that EOL reports for the selected node. It finds the EOL taxon whose
   ''' name matches exactly, picks a concept through GetTaxonIDFromTaxonConcepts, and then shows
   ''' every parent with its type and its local ID_Art within the same category (0 when not present
   ''' locally) in a read-only grid. The method changes nothing in the database.
   ''' </summary>
   Private Sub ShowEOLParentTaxa(oNode As TreeNode)
      Dim oData As clsArtNodeData
      Dim oEOL As clsREST_EOL
      Dim lTaxons As List(Of clsREST_EOL.udtTaxonData)
      Dim lParentTaxa As Dictionary(Of String, Integer)
      Dim iTaxonID As Integer = 0
      Dim iID_Secundum As Integer = 0
      Dim ID_Art As Integer = 0
      If oNode Is Nothing Then Exit Sub
      If oNode.Tag Is Nothing Then Exit Sub
      If Not TypeOf oNode.Tag Is clsArtNodeData Then Exit Sub
      oData = oNode.Tag
      Me.UseWaitCursor = True
      Me.Cursor = Cursors.WaitCursor
      System.Windows.Forms.Application.DoEvents()

      oEOL = New clsREST_EOL(Application)
      ' Of the search hits, only one whose scientific name equals the node's, ignoring case and
      ' surrounding spaces, is used. Near matches count as not found.
      lTaxons = oEOL.SearchTaxons(oData.Art_Wissenschaftlich, False)
      For Each itm As clsREST_EOL.udtTaxonData In lTaxons
         If itm.Art_Wissenschaftlich.Trim.ToLower = oData.Art_Wissenschaftlich.Trim.ToLower Then
            iTaxonID = itm.TaxonID
            Exit For
         End If
      Next
      If iTaxonID = 0 Then
         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default
         System.Windows.Forms.Application.DoEvents()
         Application.ShowMsgBox_Info("Es wurde kein passender Taxon-Knoten im Portal www.eol.org gefunden.")
         Exit Sub
      End If
      ' The EOL id found above is replaced by the id of the preferred taxon concept. ID_Secundum
      ' is filled as a side effect but is not used here.
      iTaxonID = GetTaxonIDFromTaxonConcepts(iTaxonID, oEOL, iID_Secundum)
      If iTaxonID = 0 Then
         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default
         System.Windows.Forms.Application.DoEvents()
         Application.ShowMsgBox_Info("Es wurden keine passenden Taxon-Konzepte im Portal www.eol.org gefunden.")
         Exit Sub
      End If
      ' Each entry pairs a parent name with an integer, which is resolved to a type name through
      ' the ArtenTyp lookup of MemoryData.
      lParentTaxa = oEOL.GetParentTaxa(iTaxonID)
      Dim dt As New DataTable
      dt.Columns.Add(New DataColumn("Bezeichnung", Type.GetType("System.String")))
      dt.Columns.Add(New DataColumn("Artentyp", Type.GetType("System.String")))
      dt.Columns.Add(New DataColumn("ID_Art", Type.GetType("System.Int32")))
      For Each oTaxaItm As KeyValuePair(Of String, Integer) In lParentTaxa
         ' The local match ignores case and requires the same category as the selected node.
         ID_Art = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "ID_Art",
                                                    "tblArten",
                                                    "UPPER(Art_Wissenschaftlich)='" & oTaxaItm.Key.Trim.ToUpper.Replace("'", "''") &
                                                    "' AND ID_Kategorie=" & oData.ID_Kategorie, 0, Nothing, False), 0)
         Dim dr As DataRow = dt.NewRow()
         With dr
            .Item("Bezeichnung") = oTaxaItm.Key.Trim
            .Item("Artentyp") = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.ArtenTyp, oTaxaItm.Value, clsEnums.eSprache.German)
            .Item("ID_Art") = ID_Art
         End With
         dt.Rows.Add(dr)
      Next
      Me.UseWaitCursor = False
      Me.Cursor = Cursors.Default
      System.Windows.Forms.Application.DoEvents()
      ' The window is modal on the main window and disposed afterwards. It shares cRegistryName
      ' with the CheckNamen grid, so both use the same stored grid settings.
      Dim frm As New frmShowTable
      With frm.GridGroupingEx
         .AppTitle = _App.Version.AppTitle
         .RegistryName = cRegistryName
         .InternContextmenuOnHeaders_ShowColumnSelector = False
         .InternContextmenuOnHeaders_ShowRemoveColumn = False
         .InternContextmenuOnHeaders_Enabled = False
         .MultiSelect = True
         .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
         .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
         .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
         .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
         .IsReadOnly = True
         .BeginUpdate()
         .SetDataSource(dt, True, True)
         .EndUpdate(True)
         .Refresh()
      End With
      With frm
         .Text = _App.Version.AppTitle
         .Heading = "Elternelemente aus dem Portal eol.org"
         If dt.Rows.Count = 1 Then
            .Description = "1 Element"
         Else
            .Description = dt.Rows.Count & " Elemente"
         End If
         .ShowDialog(_App.System.MainWindow)
      End With
      frm.Dispose()
   End Sub

   ''' <summary>
   ''' Checks genera against EOL. On a Gattung node it checks that genus, showing messages and
   ''' asking before a move, and reloads the parent's children if the genus was moved. On a node of
   ''' higher rank it opens the node, then checks every child genus without asking and with a
   ''' cancellable progress window, and reloads this node if any genus moved. Nodes below Gattung
   ''' rank are refused with a message.
   ''' </summary>
   Private Sub CheckGenusFromEOL(oNode As TreeNode)
      Dim oData As clsArtNodeData
      Dim oFrm As frmProgress
      Dim bExpanded As Boolean = False
      If oNode Is Nothing Then Exit Sub
      If oNode.Tag Is Nothing Then Exit Sub
      If Not TypeOf oNode.Tag Is clsArtNodeData Then Exit Sub
      oData = oNode.Tag
      ' Per the message text, type values up to Gattung count as Gattung or higher. A larger value
      ' means a lower rank and is refused.
      If oData.ID_ArtenTyp > clsEnums.eArtenTyp.Gattung Then
         Application.ShowMsgBox_Info("Der Knoten besitzt nicht den Artentyp Gattung oder höher.")
         Exit Sub
      End If
      Me.UseWaitCursor = True
      Me.Cursor = Cursors.WaitCursor
      System.Windows.Forms.Application.DoEvents()
      If oData.ID_ArtenTyp = clsEnums.eArtenTyp.Gattung Then
         ' ShowErrors True and ForceMove False: every failure is reported and the move needs
         ' confirmation. A moved genus disappears from its parent, so the parent's children are
         ' reloaded.
         If CheckGenusFromEOLInt(oData, True, False) Then UpdateNodeChilds(oNode.Parent)
      Else
         ' Expanding raises BeforeExpand, which loads the real children, so the loop below sees
         ' genera rather than the placeholder.
         If Not oNode.IsExpanded Then oNode.Expand()
         oFrm = New frmProgress(False)
         With oFrm
            .MinValue = 0
            ' One progress step per child node. Children that are not Gattung are still counted,
            ' and CheckGenusFromEOLInt rejects them silently.
            .MaxValue = oNode.Nodes.Count
            .Value = 0
            .AllowCancel = True
            .InfoText = "Enthaltene Gattungen werden geprüft... Bitte warten..."
            .Increment = 1
            .Show(Application.System.MainWindow)
         End With
         For Each oNodeItm As TreeNode In oNode.Nodes
            oFrm.PerformStep()
            If oNodeItm Is Nothing Then
               Continue For
            ElseIf oNodeItm.Tag Is Nothing Then
               Continue For
            ElseIf Not TypeOf oNodeItm.Tag Is clsArtNodeData Then
               Continue For
            Else
               oData = oNodeItm.Tag
               oFrm.IsShowFooterText = True
               oFrm.FooterText = "Prüfe: " & oData.Art_Wissenschaftlich
               System.Windows.Forms.Application.DoEvents()
               ' ShowErrors False and ForceMove True: children are moved without questions, and
               ' failures are skipped silently. bExpanded only records whether at least one move
               ' happened.
               If CheckGenusFromEOLInt(oData, False, True) Then bExpanded = True
               oFrm.IsShowFooterText = False
               ' A cancel click asks for confirmation. Answering No clears the flag and the loop
               ' continues, while Yes stops after the current child.
               If oFrm.IsCancelClicked Then
                  If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle,
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                     Exit For
                  Else
                     oFrm.IsCancelClicked = False
                  End If
               End If
            End If
         Next
         If Not oFrm Is Nothing Then
            oFrm.CloseProgress()
            oFrm.Dispose()
            oFrm = Nothing
         End If
         ' The reload only happens when something moved. Genera moved elsewhere then disappear
         ' from this node.
         If bExpanded Then UpdateNodeChilds(oNode)
      End If
      Me.UseWaitCursor = False
      Me.Cursor = Cursors.Default
      System.Windows.Forms.Application.DoEvents()
   End Sub

   ''' <summary>
   ''' Chooses an EOL concept for a taxon and returns that concept's id, or 0. It tries three passes
   ''' in order of preference: the concept named exactly "EOL Dynamic Hierarchy 1.1", then any name
   ''' starting with "EOL Dynamic Hierarchy", then any concept at all. In each pass a candidate only
   ''' counts if tblArtenSecundum has a row with that Secundum (ignoring case) and Autor 'EOL'.
   ''' ID_Secundum returns that row's id.
   ''' </summary>
   Private Function GetTaxonIDFromTaxonConcepts(TaxonID As Integer, ByRef oRest As clsREST_EOL, ByRef ID_Secundum As Integer) As Integer
      Dim oTaxonConcepts As SortedList(Of String, Integer) = oRest.GetTaxonConcepts(TaxonID)
      If oTaxonConcepts.Count = 0 Then Return 0
      ' The incoming id is only used to query the concepts. From here on it holds the result, so 0
      ' means no usable concept.
      TaxonID = 0
      For Each oTaxonConcept As KeyValuePair(Of String, Integer) In oTaxonConcepts
         ' The SortedList is ordered by key, so within a pass the alphabetically first qualifying
         ' concept wins.
         If oTaxonConcept.Key.Trim.ToLower = "EOL Dynamic Hierarchy 1.1".ToLower Then
            ID_Secundum = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "ID_Secundum",
                                                            "tblArtenSecundum", "UPPER(Secundum)='" & oTaxonConcept.Key.Trim.ToUpper.Replace("'", "''") & "' AND Autor='EOL'",
                                                            0, Nothing, False), 0)
            If ID_Secundum > 0 Then
               TaxonID = oTaxonConcept.Value
               Exit For
            End If
         End If
      Next
      If TaxonID = 0 Then
         For Each oTaxonConcept As KeyValuePair(Of String, Integer) In oTaxonConcepts
            ' This pass is reached only when the exact 1.1 concept is missing or has no EOL
            ' Secundum row.
            If oTaxonConcept.Key.Trim.ToLower.StartsWith("EOL Dynamic Hierarchy".ToLower) Then
               ID_Secundum = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "ID_Secundum",
                                                               "tblArtenSecundum", "UPPER(Secundum)='" & oTaxonConcept.Key.Trim.ToUpper.Replace("'", "''") & "' AND Autor='EOL'",
                                                               0, Nothing, False), 0)
               If ID_Secundum > 0 Then
                  TaxonID = oTaxonConcept.Value
                  Exit For
               End If
            End If
         Next
      End If
      If TaxonID = 0 Then
         ' Last resort: the first concept by name that has any EOL Secundum row. When every pass
         ' fails, ID_Secundum holds the value of the last lookup made.
         For Each oTaxonConcept As KeyValuePair(Of String, Integer) In oTaxonConcepts
            ID_Secundum = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "ID_Secundum",
                                                            "tblArtenSecundum", "UPPER(Secundum)='" & oTaxonConcept.Key.Trim.ToUpper.Replace("'", "''") & "' AND Autor='EOL'",
                                                            0, Nothing, False), 0)
            If ID_Secundum > 0 Then
               TaxonID = oTaxonConcept.Value
               Exit For
            End If
         Next
      End If
      ' Callers treat 0 as "no matching concept" and stop.
      Return TaxonID
   End Function

   ''' <summary>
   ''' Moves a genus under the local taxon that EOL names as its parent. Only Gattung nodes are
   ''' handled. The parent is the first entry in EOL's parent list that exists locally in the same
   ''' category, searching entry values from 110 down to 10 in steps of 5. ForceMove skips the
   ''' confirmation, and ShowErrors decides whether failures are shown. It returns True once the new
   ''' parent has been written and False on every early exit.
   ''' </summary>
   Private Function CheckGenusFromEOLInt(oData As clsArtNodeData, ShowErrors As Boolean, ForceMove As Boolean) As Boolean
      Dim oNodeTargetData As clsArtNodeData
      Dim oEOL As clsREST_EOL
      Dim lTaxons As List(Of clsREST_EOL.udtTaxonData)
      Dim lParentTaxa As Dictionary(Of String, Integer)
      Dim iTaxonID As Integer = 0
      Dim iID_Secundum As Integer = 0
      Dim iID_Parent As Integer = 0
      Dim sSystemCode As String = ""
      Dim sGattung As String = ""
      Dim sName As String = ""
      Dim iArtTyp As Integer = 0
      Dim sb As New Text.StringBuilder
      Dim yDlg As clsGlobalFunctions.AKTaskDialogCommonButtons
      ' Unlike the caller's check, this one accepts only exactly Gattung. Higher ranks are refused
      ' here as well.
      If oData.ID_ArtenTyp <> clsEnums.eArtenTyp.Gattung Then
         If ShowErrors Then
            Application.ShowMsgBox_Info("Der Knoten besitzt nicht den Artentyp Gattung oder höher.")
         End If
         Return False
      End If

      oEOL = New clsREST_EOL(Application)
      ' The genus name must match an EOL search hit exactly, ignoring case, or the check stops.
      lTaxons = oEOL.SearchTaxons(oData.Art_Wissenschaftlich, False)
      For Each itm As clsREST_EOL.udtTaxonData In lTaxons
         If itm.Art_Wissenschaftlich.Trim.ToLower = oData.Art_Wissenschaftlich.Trim.ToLower Then
            iTaxonID = itm.TaxonID
            Exit For
         End If
      Next
      If iTaxonID = 0 Then
         If ShowErrors Then
            Application.ShowMsgBox_Info("Es wurde kein passender Taxon-Knoten im Portal www.eol.org gefunden.")
         End If
         Return False
      End If
      iTaxonID = GetTaxonIDFromTaxonConcepts(iTaxonID, oEOL, iID_Secundum)
      If iTaxonID = 0 Then
         If ShowErrors Then
            Application.ShowMsgBox_Info("Es wurden keine passenden Taxon-Konzepte im Portal www.eol.org gefunden.")
         End If
         Return False
      End If
      lParentTaxa = oEOL.GetParentTaxa(iTaxonID)
      ' Values nearer 110 are tried first. If the parents carry 60 and 40 and both exist locally,
      ' iLoop reaches 60 first and that parent is chosen. Values that are not multiples of 5, or
      ' lie outside 10 to 110, are never considered.
      For iLoop As Integer = 110 To 10 Step -5
         For Each oTaxaItm As KeyValuePair(Of String, Integer) In lParentTaxa
            If oTaxaItm.Value = iLoop Then
               iID_Parent = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "ID_Art",
                                                           "tblArten",
                                                           "UPPER(Art_Wissenschaftlich)='" & oTaxaItm.Key.Trim.ToUpper.Replace("'", "''") &
                                                           "' AND ID_Kategorie=" & oData.ID_Kategorie, 0, Nothing, False), 0)
               If iID_Parent > 0 Then Exit For
            End If
         Next
         If iID_Parent > 0 Then Exit For
      Next
      If iID_Parent = 0 Then
         If ShowErrors Then
            Application.ShowMsgBox_Info("Es wurde kein passender Eltern Knoten für diese Gattung gefunden.")
         End If
         Return False
      End If

      ' The chosen parent's SystemCode, names and type are read for the confirmation text. An
      ' empty SystemCode is treated like a missing parent.
      sSystemCode = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "SystemCode",
                                                      "tblArten",
                                                      "ID_Art=" & iID_Parent, 0, Nothing, False), "")
      sGattung = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "Art_Deutsch",
                                                   "tblArten",
                                                   "ID_Art=" & iID_Parent, 0, Nothing, False), "")
      sName = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "Art_Wissenschaftlich",
                                                   "tblArten",
                                                   "ID_Art=" & iID_Parent, 0, Nothing, False), "")
      iArtTyp = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "ID_ArtenTyp",
                                                   "tblArten",
                                                   "ID_Art=" & iID_Parent, 0, Nothing, False), "")

      If sSystemCode.Trim = "" Then
         If ShowErrors Then
            Application.ShowMsgBox_Info("Es wurde kein passender Eltern Knoten für diese Gattung gefunden.")
         End If
         Return False
      End If

      ' The question reads "genus / German name -> parent / German name (type)". Anything other
      ' than OK returns False without a change.
      If Not ForceMove Then
         sb.Clear()
         sb.Append(oData.Art_Wissenschaftlich.Trim)
         If oData.Art_Wissenschaftlich.Trim.ToLower <> oData.Art_Deutsch.Trim.ToLower Then
            sb.Append(" / " & oData.Art_Deutsch.Trim)
         End If
         sb.Append(" -> ")
         sb.Append(sName.Trim)
         If sName.Trim.ToLower <> sGattung.Trim.ToLower Then
            sb.Append(" / " & sGattung.Trim)
         End If
         If iArtTyp > 0 Then
            sb.Append(" (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.ArtenTyp, iArtTyp, clsEnums.eSprache.German) & ")")
         End If
         yDlg = clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS",
                                                  "Möchten Sie dieses Taxon wirklich verschieben?",
                                                  Microsoft.Samples.TaskDialogIcon.Warning, sb.ToString,
                                                  Microsoft.Samples.TaskDialogCommonButtons.Ok Or Microsoft.Samples.TaskDialogCommonButtons.Cancel,
                                                  "", 200UI, "", Microsoft.Samples.TaskDialogIcon.Information)
         If yDlg <> clsGlobalFunctions.AKTaskDialogCommonButtons.OK Then Return False
      End If
      ' The parent is loaded as a node-data object, as Arten_SetNewParent requires. Tree nodes are
      ' not touched here; callers reload them.
      oNodeTargetData = _RefEditor.Arten_ArtenNode(iID_Parent)
      _RefEditor.Arten_SetNewParent(oData, oNodeTargetData)
      Return True
   End Function

   ''' <summary>
   ''' Adds a new genus under the local parent that EOL names for it. It asks for the name, runs the
   ''' same exact-match search, concept choice and 110-to-10 parent search as CheckGenusFromEOLInt,
   ''' navigates the tree to that parent, asks for confirmation and opens the add form with the name
   ''' preset. The selected node only supplies the category for the parent search.
   ''' </summary>
   Private Sub AddGenusFromEOL(oNode As TreeNode)
      Dim oData As clsArtNodeData
      Dim oForm As New frmInput
      Dim sName As String
      Dim oEOL As clsREST_EOL
      Dim lTaxons As List(Of clsREST_EOL.udtTaxonData)
      Dim lParentTaxa As Dictionary(Of String, Integer)
      Dim iTaxonID As Integer = 0
      Dim iID_Secundum As Integer = 0
      Dim iID_Parent As Integer = 0
      Dim sSystemCode As String = ""
      Dim sGattung As String = ""
      Dim sName2 As String = ""
      Dim iArtTyp As Integer = 0
      Dim sb As New Text.StringBuilder
      If oNode Is Nothing Then Exit Sub
      If oNode.Tag Is Nothing Then Exit Sub
      If Not TypeOf oNode.Tag Is clsArtNodeData Then Exit Sub
      oData = oNode.Tag
      With oForm
         .Text = _App.Version.AppTitle
         .HeaderText = "Gattung hinzufügen"
         .IsHeaderVisible = True
         .Value = ""
      End With
      ' An empty input is not rejected here. It only fails later, in the EOL search.
      If oForm.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

      sName = oForm.Value

      Me.UseWaitCursor = True
      Me.Cursor = Cursors.WaitCursor
      System.Windows.Forms.Application.DoEvents()

      oEOL = New clsREST_EOL(Application)
      lTaxons = oEOL.SearchTaxons(sName, False)
      For Each itm As clsREST_EOL.udtTaxonData In lTaxons
         If itm.Art_Wissenschaftlich.Trim.ToLower = sName.Trim.ToLower Then
            iTaxonID = itm.TaxonID
            Exit For
         End If
      Next
      If iTaxonID = 0 Then
         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default
         System.Windows.Forms.Application.DoEvents()
         Application.ShowMsgBox_Info("Es wurde kein passender Taxon-Knoten im Portal www.eol.org gefunden.")
         Exit Sub
      End If
      iTaxonID = GetTaxonIDFromTaxonConcepts(iTaxonID, oEOL, iID_Secundum)
      If iTaxonID = 0 Then
         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default
         System.Windows.Forms.Application.DoEvents()
         Application.ShowMsgBox_Info("Es wurden keine passenden Taxon-Konzepte im Portal www.eol.org gefunden.")
         Exit Sub
      End If
      lParentTaxa = oEOL.GetParentTaxa(iTaxonID)
      ' Parent selection follows the same rule as in CheckGenusFromEOLInt: the first locally known
      ' parent with the largest value on the 5-step scale between 110 and 10.
      For iLoop As Integer = 110 To 10 Step -5
         For Each oTaxaItm As KeyValuePair(Of String, Integer) In lParentTaxa
            If oTaxaItm.Value = iLoop Then
               iID_Parent = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "ID_Art",
                                                           "tblArten",
                                                           "UPPER(Art_Wissenschaftlich)='" & oTaxaItm.Key.Trim.ToUpper.Replace("'", "''") &
                                                           "' AND ID_Kategorie=" & oData.ID_Kategorie, 0, Nothing, False), 0)
               If iID_Parent > 0 Then Exit For
            End If
         Next
         If iID_Parent > 0 Then Exit For
      Next
      If iID_Parent = 0 Then
         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default
         System.Windows.Forms.Application.DoEvents()
         Application.ShowMsgBox_Info("Es wurde kein passender Eltern Knoten für diese Gattung gefunden.")
         Exit Sub
      End If

      sSystemCode = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "SystemCode",
                                                      "tblArten",
                                                      "ID_Art=" & iID_Parent, 0, Nothing, False), "")
      sGattung = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "Art_Deutsch",
                                                   "tblArten",
                                                   "ID_Art=" & iID_Parent, 0, Nothing, False), "")
      sName2 = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "Art_Wissenschaftlich",
                                                   "tblArten",
                                                   "ID_Art=" & iID_Parent, 0, Nothing, False), "")
      iArtTyp = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "ID_ArtenTyp",
                                                   "tblArten",
                                                   "ID_Art=" & iID_Parent, 0, Nothing, False), "")

      If sSystemCode.Trim = "" Then
         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default
         System.Windows.Forms.Application.DoEvents()
         Application.ShowMsgBox_Info("Es wurde kein passender Eltern Knoten für diese Gattung gefunden.")
         Exit Sub
      Else
         ' GotoArt opens the tree down to the parent and selects it. AddArt relies on that
         ' selection when it reloads children after the add.
         GotoArt(sSystemCode, iID_Parent)
         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default
         System.Windows.Forms.Application.DoEvents()

         ' The parent must really be in the tree after navigation. If GotoArt could not reach it,
         ' nothing is added.
         If trvArten.Nodes.Find(sSystemCode, True).Length = 0 Then
            Application.ShowMsgBox_Info("Es wurde kein passender Eltern Knoten für diese Gattung gefunden.")
         Else
            sb.Append("Möchten Sie die Gattung" & vbCrLf & vbCrLf &
                      sName & vbCrLf & vbCrLf &
                      "in folgendem Knoten anlegen:" & vbCrLf & vbCrLf)
            If sName2.Trim.ToLower <> sGattung.Trim.ToLower Then
               sb.Append(sName2.Trim & " / " & sGattung.Trim)
            Else
               sb.Append(sName2.Trim)
            End If
            sb.Append(" (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.ArtenTyp, iArtTyp, clsEnums.eSprache.German) & ")")

            If MessageBox.Show(sb.ToString, Application.Version.AppTitle,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
               Exit Sub
            End If

            ' The typed name becomes both the scientific and the German preset, with type Gattung.
            ' The add form still lets the user change these before saving.
            AddArt(trvArten.Nodes.Find(sSystemCode, True)(0), sName, sName, clsEnums.eArtenTyp.Gattung)
         End If
      End If
   End Sub

   ''' <summary>
   ''' Compares the children EOL lists for the selected taxon with local records and hands the
   ''' result to frmReferenzCheckChildArten for the user to take over. For each EOL child there is
   ''' one row: taxa known locally are marked unused and list what would change (parent, German
   ''' name, author); unknown taxa are marked for use as "Art nicht vorhanden". The node's children
   ''' are reloaded only when the dialog returns OK.
   ''' </summary>
   Private Sub CheckEOLChildTaxa(oNode As TreeNode)
      Dim oData As clsArtNodeData
      Dim oEOL As clsREST_EOL
      Dim lTaxons As List(Of clsREST_EOL.udtTaxonData)
      Dim lChildTaxa As SortedList(Of String, clsREST_EOL_DataItem)
      Dim iTaxonID As Integer = 0
      Dim iID_Secundum As Integer = 0
      Dim oFrm As frmProgress
      Dim dtTrees As DataTable
      Dim oRowTree As DataRow
      Dim oArt As clsArt
      Dim sSecundum As String = ""
      Dim sName As String = ""
      Dim sb As New Text.StringBuilder
      Dim frm As frmReferenzCheckChildArten
      If oNode Is Nothing Then Exit Sub
      If oNode.Tag Is Nothing Then Exit Sub
      If Not TypeOf oNode.Tag Is clsArtNodeData Then Exit Sub
      oData = oNode.Tag
      Me.UseWaitCursor = True
      Me.Cursor = Cursors.WaitCursor
      System.Windows.Forms.Application.DoEvents()

      oEOL = New clsREST_EOL(Application)
      sName = oData.Art_Wissenschaftlich.Trim
      lTaxons = oEOL.SearchTaxons(sName, False)
      For Each itm As clsREST_EOL.udtTaxonData In lTaxons
         If itm.Art_Wissenschaftlich.Trim.ToLower = sName.Trim.ToLower Then
            iTaxonID = itm.TaxonID
            Exit For
         End If
      Next
      If iTaxonID = 0 Then
         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default
         System.Windows.Forms.Application.DoEvents()
         Application.ShowMsgBox_Info("Es wurde kein passender Taxon-Knoten im Portal www.eol.org gefunden.")
         Exit Sub
      End If
      iTaxonID = GetTaxonIDFromTaxonConcepts(iTaxonID, oEOL, iID_Secundum)
      If iTaxonID = 0 Then
         Me.UseWaitCursor = False
         Me.Cursor = Cursors.Default
         System.Windows.Forms.Application.DoEvents()
         Application.ShowMsgBox_Info("Es wurden keine passenden Taxon-Konzepte im Portal www.eol.org gefunden.")
         Exit Sub
      End If
      ' The Secundum text and id of the chosen concept are passed on, so taxa created from the
      ' dialog can refer to that source.
      sSecundum = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "Secundum", "tblArtenSecundum",
                     "ID_Secundum=" & iID_Secundum, 0, Nothing, False), "")
      ' Each entry of the sorted list is one child taxon with name, German name, author and type,
      ' and the progress maximum equals their number.
      lChildTaxa = oEOL.GetChildTaxa(iTaxonID)

      oFrm = New frmProgress(False)
      With oFrm
         .MinValue = 0
         .MaxValue = lChildTaxa.Count
         .Value = 0
         .AllowCancel = True
         .InfoText = "Gefundene Taxa werden geprüft... Bitte warten..."
         .Increment = 1
         .Show(Application.System.MainWindow)
      End With

      dtTrees = New DataTable
      dtTrees.Columns.Add(New DataColumn("ID_Art", Type.GetType("System.Int32")))
      dtTrees.Columns.Add(New DataColumn("ID_Parent", Type.GetType("System.Int32")))
      dtTrees.Columns.Add(New DataColumn("ID_ArtenTyp", Type.GetType("System.Int32")))
      dtTrees.Columns.Add(New DataColumn("Flag_Use", Type.GetType("System.Boolean")))
      dtTrees.Columns.Add(New DataColumn("Art_Wissenschaftlich", Type.GetType("System.String")))
      dtTrees.Columns.Add(New DataColumn("Autor", Type.GetType("System.String")))
      dtTrees.Columns.Add(New DataColumn("Art_Deutsch", Type.GetType("System.String")))
      dtTrees.Columns.Add(New DataColumn("Artentyp", Type.GetType("System.String")))
      dtTrees.Columns.Add(New DataColumn("Status", Type.GetType("System.String")))

      ' One clsArt instance is reused for every row. ArtFromString decides whether the EOL name is
      ' already present locally.
      oArt = New clsArt(_App)
      For Each itm As KeyValuePair(Of String, clsREST_EOL_DataItem) In lChildTaxa
         sb.Clear()
         If oArt.ArtFromString(itm.Value.Art_Wissenschaftlich, 0, False) Then
            ' A known taxon whose current parent differs from the selected node gets a note naming
            ' its old parent. The row's ID_Parent is always set to the selected node's ID_Art.
            If Not oArt.ID_Parent = oData.ID_Art Then sb.Append("Elternelement wird aktualisiert (bisher: " &
                                                                _App.NetObjects.ArtData.ArtData(oArt.ID_Parent).Art_Wissenschaftlich & ")")
            ' A German name from EOL is only reported when it is non-empty and differs, ignoring
            ' case, from the local one. An empty local name is shown as "- leer -".
            If Not oArt.Art_Deutsch.Trim.ToLower = itm.Value.Art_Deutsch.Trim.ToLower AndAlso
               Not itm.Value.Art_Deutsch.Trim = "" Then
               If sb.Length > 0 Then sb.Append(", ")
               sb.Append("Art_Deutsch wird aktualisiert (bisher: " & IIf(oArt.Art_Deutsch.Trim = "", "- leer -", oArt.Art_Deutsch.Trim) & ")")
            End If
            ' Authors are compared in lower case with commas removed and one pass of double spaces
            ' reduced, so "Fabricius, X" and "fabricius X" count as equal. Three spaces only
            ' shrink to two, so "A   B" still differs from "A B".
            If Not oArt.Autor.ToLower.Replace(",", "").Replace("  ", " ").Trim = itm.Value.Autor.ToLower.Replace(",", "").Replace("  ", " ").Trim AndAlso
               Not itm.Value.Autor.Trim = "" Then
               If sb.Length > 0 Then sb.Append(", ")
               sb.Append("Autor wird aktualisiert (bisher: " & IIf(oArt.Autor.Trim = "", "- leer -", oArt.Autor.Trim) & ")")
            End If
            oRowTree = dtTrees.NewRow
            With oRowTree
               ' Known taxa start unticked and missing ones start ticked. The dialog uses Flag_Use
               ' as the preset selection.
               .Item("Flag_Use") = False
               .Item("ID_Art") = oArt.ID_Art
               .Item("ID_Parent") = oData.ID_Art
               .Item("ID_ArtenTyp") = oArt.ID_ArtenTyp
               .Item("Art_Wissenschaftlich") = itm.Value.Art_Wissenschaftlich
               .Item("Art_Deutsch") = itm.Value.Art_Deutsch
               .Item("Autor") = itm.Value.Autor
               .Item("Artentyp") = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.ArtenTyp, oArt.ID_ArtenTyp, clsEnums.eSprache.German)
               .Item("Status") = sb.ToString
            End With
            dtTrees.Rows.Add(oRowTree)
         Else
            ' Missing taxa take type, names and author from EOL, with ID_Art 0 marking that they
            ' do not yet exist.
            sb.Append("Art nicht vorhanden")
            oRowTree = dtTrees.NewRow
            With oRowTree
               .Item("Flag_Use") = True
               .Item("ID_Art") = 0
               .Item("ID_Parent") = oData.ID_Art
               .Item("ID_ArtenTyp") = itm.Value.ID_ArtenTyp
               .Item("Art_Wissenschaftlich") = itm.Value.Art_Wissenschaftlich
               .Item("Art_Deutsch") = itm.Value.Art_Deutsch
               .Item("Autor") = itm.Value.Autor
               .Item("Artentyp") = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.ArtenTyp, itm.Value.ID_ArtenTyp, clsEnums.eSprache.German)
               .Item("Status") = sb.ToString
            End With
            dtTrees.Rows.Add(oRowTree)
         End If
         oFrm.PerformStep()
         System.Windows.Forms.Application.DoEvents()
         If oFrm.IsCancelClicked Then
            If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
               Exit For
            Else
               oFrm.IsCancelClicked = False
            End If
         End If
      Next
      If Not oFrm Is Nothing Then
         oFrm.CloseProgress()
         oFrm.Dispose()
         oFrm = Nothing
      End If

      ' The dialog gets the editor, the parent node data, the table, the searched name and the
      ' chosen Secundum, and does the actual changes itself.
      frm = New frmReferenzCheckChildArten(Application)
      With frm
         .ReferenzEditor = _RefEditor
         .ArtNodeParent = oData
         .SetDataSource(dtTrees)
         .Suchwert = sName
         .Secundum = sSecundum
         .ID_Secundum = iID_Secundum
      End With

      Me.UseWaitCursor = False
      Me.Cursor = Cursors.Default
      System.Windows.Forms.Application.DoEvents()

      ' On OK the children of the currently selected node are reloaded. The tree selection is
      ' expected to still be the node the check started from.
      If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
         UpdateNodeChilds(trvArten.SelectedNode)
      End If
      If Not dtTrees Is Nothing Then dtTrees.Dispose()
      dtTrees = Nothing
      If Not frm Is Nothing Then frm.Dispose()
      frm = Nothing
   End Sub

   ''' <summary>
   ''' Asks the editor for duplicate art names within the node's category, group and art, and shows
   ''' them in a read-only grid. An empty result only shows a message. The table and the window are
   ''' disposed in Finally on every path, including the early Exit Sub.
   ''' </summary>
   Private Sub CheckNamen(oNode As TreeNode)
      Dim dt As DataTable = Nothing
      Dim oData As clsArtNodeData
      Dim frm As frmShowTable = Nothing
      Try
         If oNode Is Nothing Then Exit Sub
         If oNode.Tag Is Nothing Then Exit Sub
         If Not TypeOf oNode.Tag Is clsArtNodeData Then Exit Sub
         oData = oNode.Tag
         ' All three ids are passed, so the scope follows the clicked level: category, group or a
         ' single taxon's branch, as Do_CheckNamen interprets them.
         dt = _RefEditor.Do_CheckNamen(oData.ID_Kategorie, oData.ID_Gruppe, oData.ID_Art)
         If dt.Rows.Count = 0 Then
            MessageBox.Show("Es konnten keine Duplikate bei den Artnamen gefunden werden.",
                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
         End If

         frm = New frmShowTable
         With frm.GridGroupingEx
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = False
            .MultiSelect = True
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .IsReadOnly = True
            .BeginUpdate()
            .SetDataSource(dt, True, True)
            .EndUpdate(True)
            .Refresh()
         End With
         With frm
            .Text = _App.Version.AppTitle
            .Heading = "Duplikate bei Artnamen"
            If dt.Rows.Count = 1 Then
               .Description = "1 Element"
            Else
               .Description = dt.Rows.Count & " Elemente"
            End If
            .ShowDialog(_App.System.MainWindow)
         End With
      Catch ex As Exception
         Throw New Exception("Die Prüfung auf Artenduplikate war nicht erfolgreich.", ex)
      Finally
         ' Finally also runs for the Exit Sub above, so the empty table is disposed there as well.
         If Not dt Is Nothing Then dt.Dispose()
         dt = Nothing
         If Not frm Is Nothing Then frm.Dispose()
         frm = Nothing
      End Try
   End Sub

   ''' <summary>
   ''' Has the editor check, and where needed recompute, the SystemCodes of the node's category and
   ''' group, then reports how many were corrected. The menu handler reloads the node's children
   ''' afterwards.
   ''' </summary>
   Private Sub CheckSystemCodes(oNode As TreeNode)
      Dim oData As clsArtNodeData
      Dim iError As Integer

      If oNode Is Nothing Then Exit Sub
      If oNode.Tag Is Nothing Then Exit Sub
      If Not TypeOf oNode.Tag Is clsArtNodeData Then Exit Sub
      oData = oNode.Tag
      ' Nodes with a negative ID_Art are skipped without any message.
      If oData.ID_Art < 0 Then Exit Sub

      ' Only category and group are passed, so on a taxon node the whole group containing it is
      ' checked. The returned number is read as the count of corrected arts.
      iError = _RefEditor.Do_CheckSystemCodes(oData.ID_Kategorie, oData.ID_Gruppe)
      Select Case iError
         Case 0
            MessageBox.Show("Es wurden keine abweichenden Systemcodes festgestellt.",
                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
         Case 1
            MessageBox.Show("Es wurde bei einer Art ein abweichender Systemcode festgestellt und korrigiert.",
                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
         Case Else
            MessageBox.Show("Es wurde bei " & iError & " Arten ein abweichender Systemcode festgestellt und korrigiert.",
                            _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
      End Select

   End Sub

   ''' <summary>
   ''' Refreshes one node in place: for real taxa (ID_Art &gt; 0) it re-reads the data from the
   ''' editor, then it resets Tag, text, image, colour and font. Category and group nodes keep their
   ''' stored data but still get a computed style. The node's children and its Name are not changed.
   ''' </summary>
   Private Sub UpdateNodeData(oNode As TreeNode)
      Dim oData As clsArtNodeData
      Dim oNodeStyle As BaseClasses.clsFunctions.udtNodeStyle
      If oNode Is Nothing Then Exit Sub
      If oNode.Tag Is Nothing Then Exit Sub
      If Not TypeOf oNode.Tag Is clsArtNodeData Then Exit Sub
      oData = oNode.Tag
      ' Only taxa are re-read. A node with ID_Art 0 or less keeps its Tag, because it has no art
      ' record to load.
      If Not oData.ID_Art <= 0 Then oData = _RefEditor.Arten_ArtenNode(oData.ID_Art)
      With oNode
         .Tag = oData
         .Text = GetNodeText(oData)
         ' This replaces the fixed yellow ball that InitTree gives top-level nodes with the style
         ' computed from ids and status.
         oNodeStyle = _App.NetObjects.Functions.GetArtenNodeStyle(oData.ID_Art, oData.ID_ArtenTyp, oData.ID_TaxaStatus)
         .ImageKey = oNodeStyle.ImageKey
         .SelectedImageKey = oNodeStyle.ImageKey
         .ForeColor = oNodeStyle.FontColor
         .NodeFont = New Drawing.Font(trvArten.Font, oNodeStyle.FontStyle)
      End With
   End Sub

#Region "   Prüft beim Ziehen das Drag & Drop Ziel und rollt den Baum bei Bedarf."

   ''' <summary>
   ''' Live feedback while dragging. Near the lower or upper edge the tree scrolls, the node under
   ''' the pointer is selected, and the effect is Move only when the payload is clsArtNodeData and
   ''' CanDrop accepts the hovered node as target. Any other case shows the no-drop cursor.
   ''' </summary>
   Private Sub trvArten_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles trvArten.DragOver
      Dim mousePos As Point
      Dim treeViewPos As Point
      Dim selectedNode As TreeNode
      Dim clientPoint As Point = trvArten.PointToClient(Cursor.Position)
      ' &H115 is the standard Windows vertical scroll message. A wParam of 1 scrolls one line down
      ' when the pointer is within 20 pixels of the bottom, and 0 scrolls one line up near the
      ' top. The top test compares the client Y with trvArten.Top + 20.
      If clientPoint.Y + 20 > trvArten.Height Then
         SendMessage(trvArten.Handle, &H115, 1, 1)
      ElseIf clientPoint.Y < trvArten.Top + 20 Then
         SendMessage(trvArten.Handle, &H115, 0, 1)
      End If
      mousePos = Control.MousePosition
      treeViewPos = trvArten.PointToClient(mousePos)
      selectedNode = trvArten.GetNodeAt(treeViewPos)
      ' Over empty space the selection is cleared, so no old node stays highlighted as a false
      ' target.
      If selectedNode Is Nothing Then
         trvArten.SelectedNode = Nothing
         e.Effect = DragDropEffects.None
      Else
         trvArten.Focus()
         ' The hovered node is selected while dragging, which shows the user the prospective
         ' target. After the drop the selection stays on the target.
         trvArten.SelectedNode = selectedNode
         If Not e.Data.GetDataPresent("NORNERIO.MultiBaseCS.BaseClasses.clsArtNodeData") Then
            e.Effect = DragDropEffects.None
         Else
            Dim mySource = TryCast(e.Data.GetData("NORNERIO.MultiBaseCS.BaseClasses.clsArtNodeData"), clsArtNodeData)
            Dim myTarget As clsArtNodeData
            If selectedNode.Tag Is Nothing Then
               e.Effect = DragDropEffects.None
            ElseIf Not TypeOf selectedNode.Tag Is clsArtNodeData Then
               e.Effect = DragDropEffects.None
            Else
               myTarget = selectedNode.Tag
               ' The same rules run again in MoveNode, so this check only controls the cursor.
               If CanDrop(mySource, myTarget) Then
                  e.Effect = DragDropEffects.Move
               Else
                  e.Effect = DragDropEffects.None
               End If
            End If
         End If
      End If
   End Sub

#End Region
#Region " Startet das Drag and Drop "

   ''' <summary>
   ''' Starts a move drag with the node's clsArtNodeData as payload. Only the left mouse button
   ''' counts, only when the user may edit arts, and only for nodes that carry clsArtNodeData, so
   ''' placeholders cannot be dragged.
   ''' </summary>
   Private Sub trvArten_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles trvArten.ItemDrag
      Dim draggedNode As TreeNode
      If Not e.Button = MouseButtons.Left Then Return
      If e.Item Is Nothing Then Return
      If Not _RefEditor.User_AllowEditArten Then Return
      draggedNode = e.Item
      If draggedNode.Tag Is Nothing Then Return
      If Not TypeOf draggedNode.Tag Is clsArtNodeData Then Return
      Dim myDragData = DirectCast(draggedNode.Tag, clsArtNodeData)
      ' The data object itself is passed, which WinForms stores under the full type name. DragOver
      ' and DragDrop read it back under that name.
      trvArten.DoDragDrop(myDragData, DragDropEffects.Move)
   End Sub

#End Region

#Region " Bei Änderungen - aktualisiert den Node im Baum."

   ''' <summary>
   ''' Called when the edit control has saved a taxon. It finds the node by SystemCode + "." +
   ''' ID_Art (the same key rule as GotoArt) and refreshes that node. If no node matches, for
   ''' example after a code change, the selected node is refreshed instead. Afterwards DataChanged
   ''' is raised for the host.
   ''' </summary>
   Private Sub CtlReferenzEditArt_DataChanged(SystemCode As String, ID_Art As Integer) Handles CtlReferenzEditArt.DataChanged
      Dim sTemp As String = SystemCode
      Dim nodes() As TreeNode
      If Not (sTemp = CStr(ID_Art) OrElse sTemp.EndsWith("." & ID_Art)) Then
         sTemp = SystemCode & "." & ID_Art
      End If
      nodes = trvArten.Nodes.Find(sTemp, True)
      If nodes.Length > 0 Then
         UpdateNodeData(nodes(0))
      Else
         UpdateNodeData(trvArten.SelectedNode)
      End If
      ' The host is notified even when neither the found node nor a selected node existed to
      ' refresh.
      RaiseEvent DataChanged()
   End Sub

   Private Sub CtlReferenzEditArt_EditModeChanged() Handles CtlReferenzEditArt.EditModeChanged
      RaiseEvent EditModeChanged()
   End Sub

#End Region

   ''' <summary>
   ''' Public entry for the host's toolbar: adds a taxon under the selected node and returns the new
   ''' ID_Art, or 0.
   ''' </summary>
   Public Overloads Function AddArt() As Integer
      Return AddArt(trvArten.SelectedNode)
   End Function
   ''' <summary>
   ''' Public entry for the host's toolbar: deletes the selected node after the admin, permission
   ''' and confirmation checks in the private overload.
   ''' </summary>
   Public Sub DeleteArt()
      DeleteArt(trvArten.SelectedNode)
   End Sub

   ''' <summary>
   ''' Creates reference taxa from names typed into frmReferenzAddArtFromEOL, placing each under the
   ''' best local parent that EOL reports in the chosen category. With exactly one entry each
   ''' problem is shown at once and the add form opens preset; its new ID_Art is returned. With
   ''' several entries the taxa are created directly, a cancellable progress window is shown, and a
   ''' summary reports created, rejected, existing and not-found counts. Every path except the
   ''' single-entry form returns 0.
   ''' </summary>
   Public Overloads Function AddArtFromEOL() As Integer
      Dim oEOL As clsREST_EOL
      Dim lTaxons As List(Of clsREST_EOL.udtTaxonData)
      Dim frmSearch As Referenz.frmReferenzAddArtFromEOL
      Dim frm As Referenz.frmReferenzAddArt
      Dim sTaxa As String = ""
      Dim iID_Secundum As Integer = 0
      Dim iTaxonID As Integer = 0
      Dim sAutor As String = ""
      Dim lParentTaxa As Dictionary(Of String, Integer)
      Dim iID_Parent As Integer = 0
      Dim iID_Parent_Tmp As Integer = 0
      Dim iRank As Integer = 0
      Dim oNodeData As clsArtNodeData
      Dim sa() As String
      Dim oFrm As frmProgress = Nothing
      Dim sb As New Text.StringBuilder
      Dim iExists As Integer = 0
      Dim iNotFound As Integer = 0
      Dim iAdded As Integer = 0
      Dim iNoAdded As Integer = 0
      frmSearch = New Referenz.frmReferenzAddArtFromEOL(Application, _RefEditor)
      ' set aside: frmReferenzAddArtFromEOL has no ExcludeArte: frmSearch.ExcludeArte = ""
      If frmSearch.ShowDialog(_App.System.MainWindow) = Windows.Forms.DialogResult.OK Then
         sTaxa = frmSearch.Art_Wissenschaftlich.Trim
         ' Line breaks, commas, semicolons and tabs all separate entries: "Carabus auratus;Carabus
         ' nemoralis" gives two entries. Empty entries are skipped later, but they still count in
         ' sa, so "Carabus auratus;" already runs in batch mode.
         sTaxa = sTaxa.Replace(vbCrLf, "|")
         sTaxa = sTaxa.Replace(",", "|")
         sTaxa = sTaxa.Replace(";", "|")
         sTaxa = sTaxa.Replace(vbTab, "|")
         sa = sTaxa.Split("|")
         Dim ID_Kategorie As Integer = frmSearch.ID_Kategorie
         Dim ID_ArtenTyp As clsEnums.eArtenTyp = frmSearch.ID_Artentyp
         ' The progress window appears only in batch mode. oFrm stays Nothing for a single entry,
         ' which the many Not-Nothing checks below rely on.
         If sa.Count > 1 Then
            oFrm = New frmProgress(False)
            With oFrm
               .MinValue = 0
               .MaxValue = sa.Count
               .Value = 0
               .Increment = 1
               .InfoText = "Taxa werden angelegt... Bitte warten..."
               .AllowCancel = True
               .FooterText = ""
               .IsShowFooterText = True
               .Show(Me)
            End With
         End If

         oEOL = New clsREST_EOL(Application)
         ' Per-entry values are reset at the top of each iteration, so a failed lookup for one
         ' name cannot leak its parent or author into the next.
         For Each sTaxon As String In sa
            iID_Parent = 0
            iRank = 0
            iID_Parent_Tmp = 0
            iTaxonID = 0
            sAutor = ""
            If sTaxon.Trim = "" Then Continue For
            If Not oFrm Is Nothing Then
               System.Windows.Forms.Application.DoEvents()
               ' Cancel is checked before each entry. Confirming closes the progress window and
               ' leaves the loop, and the summary of what was done so far is still shown.
               If oFrm.IsCancelClicked Then
                  If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle,
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                     If Not oFrm Is Nothing Then
                        oFrm.CloseProgress()
                        oFrm.Dispose()
                        oFrm = Nothing
                     End If
                     Exit For
                  Else
                     oFrm.IsCancelClicked = False
                  End If
               End If
            End If
            ' For a single entry the user may still continue despite an existing name. In batch
            ' mode the entry is counted as existing and skipped.
            If _RefEditor.Arten_Exists(sTaxon, sTaxon) Then
               If sa.Count = 1 Then
                  If MessageBox.Show("Es ist bereits ein Taxon mit dieser Bezeichnung vorhanden." & vbCrLf & vbCrLf &
                                     "Möchten Sie das neue Taxon trotzdem anlegen?", _App.Version.AppTitle,
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                     Return 0
                  End If
               Else
                  iExists = iExists + 1
                  If Not oFrm Is Nothing Then
                     oFrm.PerformStep()
                     System.Windows.Forms.Application.DoEvents()
                  End If
                  Continue For
               End If
            End If

            ' The search hit must match the typed name exactly, ignoring case. Its author and EOL
            ' spelling then replace the input for creation.
            lTaxons = oEOL.SearchTaxons(sTaxon, True)
            For Each itm As clsREST_EOL.udtTaxonData In lTaxons
               If itm.Art_Wissenschaftlich.Trim.ToLower = sTaxon.Trim.ToLower Then
                  iTaxonID = itm.TaxonID
                  sAutor = itm.Autor
                  sTaxon = itm.Art_Wissenschaftlich
                  Exit For
               End If
            Next
            If iTaxonID = 0 Then
               If sa.Count = 1 Then
                  Application.ShowMsgBox_Info("Es wurde kein passender Taxon-Knoten im Portal www.eol.org gefunden.")
                  Return 0
               Else
                  iNotFound = iNotFound + 1
                  If Not oFrm Is Nothing Then
                     oFrm.PerformStep()
                     System.Windows.Forms.Application.DoEvents()
                  End If
                  Continue For
               End If
            End If

            ' iID_Secundum keeps the id of the chosen concept. The single-entry form uses it,
            ' while batch creation passes a fixed 53 instead.
            iTaxonID = GetTaxonIDFromTaxonConcepts(iTaxonID, oEOL, iID_Secundum)
            If iTaxonID = 0 Then
               If sa.Count = 1 Then
                  Application.ShowMsgBox_Info("Es wurden keine passenden Taxon-Konzepte im Portal www.eol.org gefunden.")
                  Return 0
               Else
                  iNotFound = iNotFound + 1
                  If Not oFrm Is Nothing Then
                     oFrm.PerformStep()
                     System.Windows.Forms.Application.DoEvents()
                  End If
                  Continue For
               End If
            End If
            lParentTaxa = oEOL.GetParentTaxa(iTaxonID)
            If lParentTaxa.Count = 0 Then
               If sa.Count = 1 Then
                  Application.ShowMsgBox_Info("Es wurden keine passenden Elternelemente im Portal www.eol.org gefunden.")
                  Return 0
               Else
                  iNotFound = iNotFound + 1
                  If Not oFrm Is Nothing Then
                     oFrm.PerformStep()
                     System.Windows.Forms.Application.DoEvents()
                  End If
                  Continue For
               End If
            End If

            ' Among all EOL parents found locally in the chosen category, the one with the largest
            ' value wins. With parents valued 40 and 60 both present locally, 60 is used. Each
            ' name is matched through GetIDArt, which also tries shortened names.
            For Each oTaxaItm As KeyValuePair(Of String, Integer) In lParentTaxa
               iID_Parent_Tmp = GetIDArt(oTaxaItm.Key, ID_Kategorie)
               If iID_Parent_Tmp > 0 Then
                  If oTaxaItm.Value > iRank Then
                     iRank = oTaxaItm.Value
                     iID_Parent = iID_Parent_Tmp
                  End If
               End If
            Next
            If iID_Parent = 0 Then
               If sa.Count = 1 Then
                  Application.ShowMsgBox_Info("Es wurden keine passenden Elternelemente aus MultiBaseCS im Portal www.eol.org gefunden.")
                  Return 0
               Else
                  iNotFound = iNotFound + 1
                  If Not oFrm Is Nothing Then
                     oFrm.PerformStep()
                     System.Windows.Forms.Application.DoEvents()
                  End If
                  Continue For
               End If
            End If
            ' The same placement rules as the private AddArt follow: no synonym parent, no parent
            ' with ID_Gruppe 0 (a category) or below 0 (unpublished), and editing must be allowed.
            ' Batch entries that fail count as not added.
            oNodeData = _RefEditor.Arten_ArtenNode(iID_Parent)
            If oNodeData.ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaSynonym Then
               If sa.Count = 1 Then
                  MessageBox.Show("Sie können kein Taxon unterhalb eines Synonyms anlegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                  Return 0
               Else
                  iNoAdded = iNoAdded + 1
                  If Not oFrm Is Nothing Then
                     oFrm.PerformStep()
                     System.Windows.Forms.Application.DoEvents()
                  End If
                  Continue For
               End If
            End If
            If oNodeData.ID_Gruppe = 0 Then
               If sa.Count = 1 Then
                  MessageBox.Show("Sie können kein Taxon direkt in den Kategorien anlegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                  Return 0
               Else
                  iNoAdded = iNoAdded + 1
                  If Not oFrm Is Nothing Then
                     oFrm.PerformStep()
                     System.Windows.Forms.Application.DoEvents()
                  End If
                  Continue For
               End If
            End If
            If oNodeData.ID_Gruppe < 0 Then
               If sa.Count = 1 Then
                  MessageBox.Show("Sie können in diesem Knoten noch kein Taxon anlegen, da diese Artengruppe noch nicht veröffentlicht ist.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                  Return 0
               Else
                  iNoAdded = iNoAdded + 1
                  If Not oFrm Is Nothing Then
                     oFrm.PerformStep()
                     System.Windows.Forms.Application.DoEvents()
                  End If
                  Continue For
               End If
            End If
            If Not _RefEditor.Arten_CanEdit(oNodeData, True) Then
               If sa.Count = 1 Then
                  MessageBox.Show("Sie besitzen keine Berechtigung ein Taxon in diesem Knoten anzulegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                  Return 0
               Else
                  iNoAdded = iNoAdded + 1
                  If Not oFrm Is Nothing Then
                     oFrm.PerformStep()
                     System.Windows.Forms.Application.DoEvents()
                  End If
                  Continue For
               End If
            End If
            ' A single entry opens the add form with the EOL name as both names, the EOL author
            ' and the chosen type. The form's result is returned directly and the tree is not
            ' refreshed here.
            If sa.Count = 1 Then
               frm = New Referenz.frmReferenzAddArt
               With frm
                  .Application = _App
                  .ReferenzEditor = _RefEditor
                  .ArtNodeParent = oNodeData
                  .Art_Deutsch_Init = sTaxon
                  .Art_Wissenschaftlich_Init = sTaxon
                  .Autor_Init = sAutor
                  .ID_Artentyp_Init = ID_ArtenTyp
                  ' The concept's Secundum is used when one was found, otherwise the fixed id 53.
                  If iID_Secundum > 0 Then
                     .ID_Secundum_Init = iID_Secundum
                  Else
                     .ID_Secundum_Init = 53
                  End If
                  If Not .ShowDialog() = System.Windows.Forms.DialogResult.OK Then Return 0
                  Return .ID_Art_New
               End With
            Else
               ' Batch entries are created as valid taxa with the fixed Secundum 53. A returned id
               ' of 0 counts as not added.
               If _RefEditor.Arten_AddNew(oNodeData, sTaxon, sTaxon, sAutor, "", ID_ArtenTyp, 53, clsEnums.eTaxaStatus.TaxaGueltig) = 0 Then
                  iNoAdded = iNoAdded + 1
               Else
                  iAdded = iAdded + 1
               End If
               If Not oFrm Is Nothing Then
                  oFrm.PerformStep()
                  System.Windows.Forms.Application.DoEvents()
               End If
            End If
         Next
         If Not oFrm Is Nothing Then
            oFrm.CloseProgress()
            oFrm.Dispose()
            oFrm = Nothing
         End If
         ' The message always states the created count. The other three lines are only added when
         ' their count is not zero.
         Select Case iAdded
            Case 0
               sb.Append("Es wurden keine Arten neu angelegt.")
            Case 1
               sb.Append("Es wurde 1 Art neu angelegt.")
            Case Else
               sb.Append("Es wurden " & iAdded & " Arten neu angelegt.")
         End Select
         Select Case iNoAdded
            Case 0
            Case 1
               sb.Append(vbCrLf & "1 Art konnte nicht in der Referenz angelegt werden.")
            Case Else
               sb.Append(vbCrLf & iNoAdded & " Arten konnten nicht in der Referenz angelegt werden.")
         End Select
         Select Case iExists
            Case 0
            Case 1
               sb.Append(vbCrLf & "1 Art war bereits in der Referenz enzhalten.")
            Case Else
               sb.Append(vbCrLf & iExists & " Arten waren bereits in der Referenz enzhalten.")
         End Select
         Select Case iNotFound
            Case 0
            Case 1
               sb.Append(vbCrLf & "1 Art wurde nicht in der Liste von EOL.org gefunden.")
            Case Else
               sb.Append(vbCrLf & iNotFound & " Arten wurden nicht in der Liste von EOL.org gefunden.")
         End Select
         Application.ShowMsgBox_Info(sb.ToString)
         ' Batch mode returns 0 even when taxa were created, so the caller does not navigate to
         ' any of them.
         Return 0
      End If
   End Function

   ''' <summary>
   ''' Finds a local art by scientific name within a category, ignoring case. If the full name is
   ''' missing it drops the last word and tries again: "Carabus auratus lusitanicus", then "Carabus
   ''' auratus", then "Carabus". It returns the first id found, or 0 when even the first word is
   ''' unknown.
   ''' </summary>
   Private Function GetIDArt(Art_Wissenschaftlich As String, ID_Kategorie As Integer) As Integer
      Dim iID_Tmp As Integer = 0
      Dim iPos As Integer = 0
      iID_Tmp = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "ID_Art", "tblArten",
                                                  "UPPER(Art_Wissenschaftlich)='" & Art_Wissenschaftlich.Trim.ToUpper.Replace("'", "''") &
                                                  "' AND ID_Kategorie=" & ID_Kategorie, 0, Nothing, False), 0)
      If iID_Tmp > 0 Then Return iID_Tmp
      ' A single-word name that is not found skips the loop, and the function ends with its
      ' default result of 0.
      iPos = Art_Wissenschaftlich.LastIndexOf(" ")
      If Not iPos = -1 Then
         Do Until False
            Art_Wissenschaftlich = Art_Wissenschaftlich.Substring(0, iPos).Trim
            iID_Tmp = NZ(_App.NetObjects.Access.DLookup(_RefEditor.DataBase.Connection, "ID_Art", "tblArten",
                                                        "UPPER(Art_Wissenschaftlich)='" & Art_Wissenschaftlich.Trim.ToUpper.Replace("'", "''") &
                                                        "' AND ID_Kategorie=" & ID_Kategorie, 0, Nothing, False), 0)
            If iID_Tmp > 0 Then Return iID_Tmp
            iPos = Art_Wissenschaftlich.LastIndexOf(" ")
            If iPos = -1 Then Return 0
         Loop
      End If
   End Function

   ''' <summary>
   ''' Opens the add form under oNode with optional presets, after rejecting synonym parents,
   ''' categories (ID_Gruppe 0), unpublished groups (negative ID_Gruppe) and nodes the user may not
   ''' edit. It returns the new ID_Art, or 0 on any refusal or cancel. The refresh after saving uses
   ''' trvArten.SelectedNode; every caller passes the selected node, including AddGenusFromEOL after
   ''' GotoArt has selected the parent.
   ''' </summary>
   Private Overloads Function AddArt(oNode As TreeNode, Optional Art_Wissenschaftlich As String = "", Optional Art_Deutsch As String = "",
                                     Optional ID_Artentyp As Integer = clsEnums.eArtenTyp.Art) As Integer
      Dim oNodeData As clsArtNodeData
      Dim frm As Referenz.frmReferenzAddArt
      ' Without edit rights the function ends silently with its default result of 0. Unlike the
      ' checks below, no message is shown.
      If Not _RefEditor.User_AllowEditArten Then Exit Function
      If oNode Is Nothing Then Return 0
      If oNode.Tag Is Nothing Then Return 0
      If Not TypeOf oNode.Tag Is clsArtNodeData Then Return 0
      oNodeData = oNode.Tag
      If oNodeData.ID_TaxaStatus = clsEnums.eTaxaStatus.TaxaSynonym Then
         MessageBox.Show("Sie können kein Taxon unterhalb eines Synonyms anlegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
         Return 0
      End If
      If oNodeData.ID_Gruppe = 0 Then
         MessageBox.Show("Sie können kein Taxon direkt in den Kategorien anlegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
         Return 0
      End If
      If oNodeData.ID_Gruppe < 0 Then
         MessageBox.Show("Sie können in diesem Knoten noch kein Taxon anlegen, da diese Artengruppe noch nicht veröffentlicht ist.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
         Return 0
      End If
      ' True asks whether something may be created inside this node, as opposed to editing the
      ' node itself.
      If Not _RefEditor.Arten_CanEdit(oNodeData, True) Then
         MessageBox.Show("Sie besitzen keine Berechtigung ein Taxon in diesem Knoten anzulegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
         Return 0
      End If
      ' A fresh form is built for each call and receives the application, the editor, the parent
      ' data and the presets. It is not disposed here because ID_Art_New is read from it after the
      ' dialog closes.
      frm = New Referenz.frmReferenzAddArt
      With frm
         .Application = _App
         .ReferenzEditor = _RefEditor
         .ArtNodeParent = oNodeData
         .Art_Deutsch_Init = Art_Deutsch
         .Art_Wissenschaftlich_Init = Art_Wissenschaftlich
         .ID_Artentyp_Init = ID_Artentyp
         If Not .ShowDialog() = System.Windows.Forms.DialogResult.OK Then Return 0
      End With
      ' A collapsed parent is opened (BeforeExpand loads its children, the new one too); reloading the children of a
      ' collapsed node only had the selection of the new node expand it again and drop the node just selected.
      If trvArten.SelectedNode.IsExpanded Then UpdateNodeChilds(trvArten.SelectedNode) Else trvArten.SelectedNode.Expand()
      Return frm.ID_Art_New
   End Function

   ''' <summary>
   ''' Deletes the node's taxon after checks for edit right, admin role, permission on the taxon,
   ''' deletability and user confirmation. For a real taxon the user must also pick a replacement
   ''' taxon from the same category, which Arten_Delete receives together with the taxon. On success
   ''' the node is removed and the newly selected node is loaded into the editor.
   ''' </summary>
   Private Sub DeleteArt(oNode As TreeNode)
      Dim oData As clsArtNodeData
      Dim ID_Art_New As Integer = 0
      If Not _RefEditor.User_AllowEditArten Then Exit Sub
      ' Only administrators may delete. Other editors are pointed to the taxon status field
      ' instead.
      If Not _RefEditor.User_IsAdmin Then
         MessageBox.Show("Taxa können nur von Administratoren gelöscht werden." & vbCrLf & vbCrLf &
                         "Bitte nutzen Sie das Feld Taxon-Status in den Arteigenschaften, oder teilen Sie die zu löschende Art einem Administrator mit.",
                         _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
         Exit Sub
      End If
      If oNode Is Nothing Then Exit Sub
      If oNode.Tag Is Nothing Then Exit Sub
      If Not TypeOf oNode.Tag Is clsArtNodeData Then Exit Sub
      oData = oNode.Tag
      If Not _RefEditor.Arten_CanEdit(oData, False) Then
         MessageBox.Show("Sie besitzen keine Berechtigung, dieses Taxon zu löschen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
         Exit Sub
      End If
      ' Arten_CanDelete decides, for example for a node that still has children, as the message
      ' suggests. The user is asked to check for sub-elements.
      If Not _RefEditor.Arten_CanDelete(oData) Then
         MessageBox.Show("Dieses Taxon kann nicht gelöscht werden." & vbCrLf & vbCrLf &
                         "Bitte prüfen Sie zunächst, ob dieser Knoten noch Unterelemente enthält.",
                         _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
         Exit Sub

      End If
      If MessageBox.Show("Möchten Sie dieses Taxon wirklich löschen?", _App.Version.AppTitle,
                     MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
      ' The search excludes the taxon itself and lists only public arts of its category.
      ' Cancelling aborts the delete. Nodes without a real art (ID_Art 0 or less) skip the search
      ' and pass 0.
      If oData.ID_Art > 0 Then
         Dim oResult As udtSearchResult = SearchArtEx(oData.ID_Art, "Ersatztaxon auswählen", oData.ID_Kategorie, True)
         If oResult.SystemCode = "" Then Exit Sub
         If oResult.ID_Art > 0 Then ID_Art_New = oResult.ID_Art
      End If
      ' The tree node is removed only after the editor reports success. The selection that
      ' WinForms moves to another node is then loaded into the edit control, provided it carries
      ' clsArtNodeData.
      If _RefEditor.Arten_Delete(oData, ID_Art_New) Then
         trvArten.Nodes.Remove(oNode)
         If Not TypeOf trvArten.SelectedNode.Tag Is clsArtNodeData Then Exit Sub
         oData = trvArten.SelectedNode.Tag
         CtlReferenzEditArt.SetNewArtNode(oData)
         CtlReferenzEditArt.RefreshData(False)
      End If
   End Sub

   ''' <summary>
   ''' Sets the state of each item right before the menu shows: it first hides or disables the
   ''' role-dependent items, then grants them by role and selection. Export and EOL parent taxa are
   ''' never changed here, so they stay as ContextMenu_Init created them.
   ''' </summary>
   Private Sub _ContextMenu_Tree_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu_Tree.Opening
      Dim oData As clsArtNodeData
      ' Every role-dependent item starts hidden and disabled, so rights from an earlier opening
      ' cannot carry over. Name checking is always visible but starts disabled.
      _ContextMenu_Tree.Items(cCMenu_SplittGenus.ToString).Visible = False
      _ContextMenu_Tree.Items(cCMenu_SplittGenus.ToString).Enabled = False
      _ContextMenu_Tree.Items(cCMenu_MoveToGenus.ToString).Visible = False
      _ContextMenu_Tree.Items(cCMenu_MoveToGenus.ToString).Enabled = False
      _ContextMenu_Tree.Items(cCMenu_CheckSystemCodes.ToString).Visible = False
      _ContextMenu_Tree.Items(cCMenu_CheckSystemCodes.ToString).Enabled = False
      _ContextMenu_Tree.Items(cCMenu_CheckNamen.ToString).Visible = True
      _ContextMenu_Tree.Items(cCMenu_CheckNamen.ToString).Enabled = False
      _ContextMenu_Tree.Items(cCMenu_EOLCheckChildTaxa.ToString).Visible = False
      _ContextMenu_Tree.Items(cCMenu_EOLCheckChildTaxa.ToString).Enabled = False
      _ContextMenu_Tree.Items(cCMenu_EOLInsertGenus.ToString).Visible = False
      _ContextMenu_Tree.Items(cCMenu_EOLInsertGenus.ToString).Enabled = False
      _ContextMenu_Tree.Items(cCMenu_EOLCheckGenus.ToString).Visible = False
      _ContextMenu_Tree.Items(cCMenu_EOLCheckGenus.ToString).Enabled = False
      ' Only administrators see the genus grouping commands, and they can use them without a
      ' selection. The SystemCode check becomes visible here, but it is enabled only by the
      ' selection test below.
      If _RefEditor.User_IsAdmin Then
         _ContextMenu_Tree.Items(cCMenu_SplittGenus.ToString).Visible = True
         _ContextMenu_Tree.Items(cCMenu_SplittGenus.ToString).Enabled = True
         _ContextMenu_Tree.Items(cCMenu_MoveToGenus.ToString).Visible = True
         _ContextMenu_Tree.Items(cCMenu_MoveToGenus.ToString).Enabled = True
         _ContextMenu_Tree.Items(cCMenu_CheckSystemCodes.ToString).Visible = True
      End If
      ' The EOL maintenance commands are available to administrators, and to everyone in a
      ' development build.
      If _RefEditor.User_IsAdmin Or _App.Version.Entwicklung Then
         _ContextMenu_Tree.Items(cCMenu_EOLCheckChildTaxa.ToString).Visible = True
         _ContextMenu_Tree.Items(cCMenu_EOLCheckChildTaxa.ToString).Enabled = True
         _ContextMenu_Tree.Items(cCMenu_EOLInsertGenus.ToString).Visible = True
         _ContextMenu_Tree.Items(cCMenu_EOLInsertGenus.ToString).Enabled = True
         _ContextMenu_Tree.Items(cCMenu_EOLCheckGenus.ToString).Visible = True
         _ContextMenu_Tree.Items(cCMenu_EOLCheckGenus.ToString).Enabled = True
      End If
      ' SystemCode and name checks are enabled only when the selected node has a positive art,
      ' group or category id.
      If Not trvArten.SelectedNode Is Nothing Then
         If Not trvArten.SelectedNode.Tag Is Nothing Then
            If TypeOf trvArten.SelectedNode.Tag Is clsArtNodeData Then
               oData = trvArten.SelectedNode.Tag
               If oData.ID_Art > 0 Or oData.ID_Gruppe > 0 Or oData.ID_Kategorie > 0 Then
                  _ContextMenu_Tree.Items(cCMenu_CheckSystemCodes.ToString).Enabled = True
                  _ContextMenu_Tree.Items(cCMenu_CheckNamen.ToString).Enabled = True
               End If
            End If
         End If
      End If
      ' Add and delete need both edit rights and a selected node. Refresh only needs a selected
      ' node.
      If _RefEditor.User_AllowEditArten Then
         _ContextMenu_Tree.Items(cCMenu_AddArt.ToString).Enabled = Not trvArten.SelectedNode Is Nothing
         _ContextMenu_Tree.Items(cCMenu_DeleteArt.ToString).Enabled = Not trvArten.SelectedNode Is Nothing
         _ContextMenu_Tree.Items(cCMenu_RefreshNode.ToString).Enabled = Not trvArten.SelectedNode Is Nothing
      Else
         _ContextMenu_Tree.Items(cCMenu_AddArt.ToString).Enabled = False
         _ContextMenu_Tree.Items(cCMenu_DeleteArt.ToString).Enabled = False
         _ContextMenu_Tree.Items(cCMenu_RefreshNode.ToString).Enabled = Not trvArten.SelectedNode Is Nothing
      End If
   End Sub

   ''' <summary>
   ''' Keyboard shortcuts on the tree. Enter loads the selected node into the editor, Delete and the
   ''' numeric-keypad plus key call the public delete and add, and F5 reloads the node's children
   ''' and then its own data.
   ''' </summary>
   Private Sub trvArten_KeyDown(sender As Object, e As KeyEventArgs) Handles trvArten.KeyDown
      Dim oData As clsArtNodeData
      Select Case e.KeyCode
         Case Keys.Enter
            If trvArten.SelectedNode Is Nothing Then Exit Sub
            If Not TypeOf trvArten.SelectedNode.Tag Is clsArtNodeData Then Exit Sub
            oData = trvArten.SelectedNode.Tag
            CtlReferenzEditArt.SetNewArtNode(oData)
            CtlReferenzEditArt.RefreshData(False)
         Case Keys.Delete
            DeleteArt()
         ' Keys.Add is the plus key on the numeric keypad. The main keyboard's plus key does not
         ' trigger an add.
         Case Keys.Add
            AddArt()
         ' The children are reloaded before the node's own data, the reverse of the menu's refresh
         ' order. Both parts read fresh data from the editor.
         Case Keys.F5
            UpdateNodeChilds(trvArten.SelectedNode)
            UpdateNodeData(trvArten.SelectedNode)
      End Select
   End Sub

   ''' <summary>
   ''' Any mouse button, including the right one, selects the clicked node and loads it into the
   ''' editor. This is what makes the context menu act on the node that was right-clicked.
   ''' </summary>
   Private Sub trvArten_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles trvArten.NodeMouseClick
      Dim oData As clsArtNodeData
      If e.Node Is Nothing Then Exit Sub
      If Not TypeOf e.Node.Tag Is clsArtNodeData Then Exit Sub
      oData = e.Node.Tag
      trvArten.SelectedNode = e.Node
      CtlReferenzEditArt.SetNewArtNode(oData)
      CtlReferenzEditArt.RefreshData(False)
   End Sub

#Region "   Show - und AddArtLog"

   ''' <summary>
   ''' Forwards the edit control's log request unchanged to the host, which decides how to show the
   ''' table.
   ''' </summary>
   Private Sub CtlReferenzEditArt_ShowLogs(ByRef Logs As DataTable, Heading As String, NoDataText As String) Handles CtlReferenzEditArt.ShowLogs
      RaiseEvent ShowLogs(Logs, Heading, NoDataText)
   End Sub

   ''' <summary>
   ''' Both log members only delegate to the edit control, which holds the currently loaded taxon.
   ''' </summary>
   Public Sub RefreshArtLogs()
      CtlReferenzEditArt.RefreshArtLogs()
   End Sub

   Public Function AddArtLog() As Boolean
      Return CtlReferenzEditArt.AddArtLog()
   End Function

#End Region

   ''' <summary>
   ''' Lets button refresh requests from the edit control reach the host through this control's own
   ''' RefreshButtons event.
   ''' </summary>
   Private Sub CtlReferenzEditArt_RefreshButtons() Handles CtlReferenzEditArt.RefreshButtons
      RaiseEvent RefreshButtons()
   End Sub

End Class
