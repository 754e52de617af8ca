' Shows a lazily loaded taxonomy tree of species (Arten) and, beside it, a property grid with the
' details of the selected species. Setting Application stores the application object and builds
' the context menu once. InitTree then fills the root level from the configured
' Init_Root_Kategorie, and each deeper level is fetched from the database through
' GetArtenChildNodes when its node is expanded. Each loaded node carries a clsArtNodeData in its
' Tag and its Path as its Name, which the selection properties, the context menu, the detail view
' and GotoArt all read back. The menu filters nothing itself; it raises SearchBeobachtungen with a
' WHERE clause or ShowArtensteckbrief with an ID for the host to handle.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class Arten_Tree

    ''' <summary>
    ''' Raised with a ready SQL condition on tblArten, either by ID_Art or by SystemCode prefix, for
    ''' the host to apply to its observation search.
    ''' </summary>
    Public Event SearchBeobachtungen(ByVal WhereClause As String)

    ''' <summary>
    ''' Eine Arteditor wurde angefordert. (ID_Art)
    ''' </summary>
    Public Event ShowArtensteckbrief(ByVal ID_Art As Integer)

#Region "Variablen / Constanten"

    ''' <summary>
    ''' Shared application object that InitControl, InitTree, GotoArt and every database or option
    ''' access below rely on; InitControl and InitTree return without effect while it is Nothing.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' -1 means InitTree has not completed yet; afterwards it holds the Init_Root_Kategorie that
    ''' the current root level was built from.
    ''' </summary>
    Private _Loaded_Root_Kategorie As eKategorie = -1
    ''' <summary>
    ''' Guards InitControl so that the context menu is built only once per control instance.
    ''' </summary>
    Private _IsInit As Boolean = False

    ' Contextmenu
    Private WithEvents _ContextMenu_Tree As New ContextMenuStrip
    ''' <summary>
    ''' Command IDs for the context menu; Menu_Clicked dispatches on them, so each must be unique
    ''' and non-zero, because a tag of 0 is treated as no command.
    ''' </summary>
    Private Const cCMenu_Filter_Beobachtungen As Integer = 100001
    Private Const cCMenu_Filter_Beobachtungen_Rekursiv As Integer = 100002
    Private Const cCMenu_Show_Artensteckbrief As Integer = 100003

#End Region

    ''' <summary>
    ''' Ruft die ID_Art der aktuell selektierten Art ab. Ist keine Art selektiert worden, wird 0 zurückgegeben.
    ''' </summary>
    Public ReadOnly Property ID_Art_Selected As Integer
        Get
            ' The missing-selection branch, the failed TryCast and the catch all return Nothing,
            ' which becomes 0 for an Integer result, so callers see 0 both for no selection and
            ' for a node without clsArtNodeData.
            Try
                If trvArten.SelectedNode IsNot Nothing Then
                    Dim NodeData As clsArtNodeData = TryCast(trvArten.SelectedNode.Tag, clsArtNodeData)
                    If NodeData Is Nothing Then Return Nothing
                    Return NodeData.ID_Art
                Else
                    Return Nothing
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Ruft den SystemCode der aktuell selektierten Art ab. Ist keine Art selektiert worden, wird 0 zurückgegeben.
    ''' </summary>
    Public ReadOnly Property SystemCode_Selected As String
        Get
            Try
                If trvArten.SelectedNode IsNot Nothing Then
                    Dim NodeData As clsArtNodeData = TryCast(trvArten.SelectedNode.Tag, clsArtNodeData)
                    ' The return values differ by case: no selection or an exception gives "",
                    ' while a selected node whose Tag is not clsArtNodeData gives "0".
                    If NodeData Is Nothing Then Return CStr(0)
                    Return NodeData.SystemCode
                Else
                    Return ""
                End If
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property


    ''' <summary>
    ''' App
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            ' Assigning Nothing keeps the previous application instead of clearing it.
            If value Is Nothing Then Exit Property

            _App = value

            ' Because InitControl is guarded by _IsInit, assigning a second application later
            ' keeps the menu that was built against the first one.
            InitControl()
        End Set
    End Property

    Public ReadOnly Property Loaded_Root_Kategorie As eKategorie
        Get
            Return _Loaded_Root_Kategorie
        End Get
    End Property

    ''' <summary>
    ''' Initialisiert das Control (Kontextmenü).
    ''' </summary>
    ''' <remarks>Application MUSS zuerst eingestellt sein.</remarks>
    Public Sub InitControl()
        ' Repeated calls do nothing; a call made before Application is set also does nothing and
        ' does not mark the control as initialized, so it can be retried later.
        If _IsInit Then Exit Sub
        If _App Is Nothing Then Exit Sub

        ContextMenu_Init()

        _IsInit = True
    End Sub


    Private Sub ContextMenu_Init()
        With _ContextMenu_Tree
            ' Clearing first means the three items would not appear twice if the menu were built
            ' again.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' Each item is given its cCMenu constant; Menu_Clicked depends on the item's Tag carrying
        ' that number back.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_Filter_Beobachtungen.ToString, "Nach Art filtern", cCMenu_Filter_Beobachtungen, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Search), "Nach Art filtern", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_Filter_Beobachtungen_Rekursiv.ToString, "Nach Art filtern (rekursiv)", cCMenu_Filter_Beobachtungen_Rekursiv, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Search), "Nach Art filtern (rekursiv)", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Tree, cCMenu_Show_Artensteckbrief.ToString, "Artensteckbrief anzeigen", cCMenu_Show_Artensteckbrief, _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.BuendelEdit), "Artensteckbrief anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)


        ' Attaching the strip to the tree makes its commands act on SelectedNode;
        ' trvArten_NodeMouseClick makes a right-clicked node the selected one first.
        trvArten.ContextMenuStrip = _ContextMenu_Tree
    End Sub
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim MenuTag As Integer = 0

        ' Menutag von Sender abrufen
        Dim dsender As Windows.Forms.ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If dsender IsNot Nothing Then
            ' A missing or non-numeric tag leaves MenuTag at 0, which ends the handler below.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(dsender.Tag) Then MenuTag = CInt(dsender.Tag)
        End If

        If MenuTag = 0 Then Exit Sub

        Select Case MenuTag
            Case cCMenu_Filter_Beobachtungen
                Dim SelectedNode As TreeNode = trvArten.SelectedNode
                If SelectedNode Is Nothing Then Exit Sub

                If TypeOf (SelectedNode.Tag) IsNot clsArtNodeData Then Exit Sub
                ' Node-Daten aus Tag des TreeNodes auslesen
                Dim NodeData As clsArtNodeData = CType(SelectedNode.Tag, clsArtNodeData)

                ' Example: a node with ID_Art 57 raises "tblArten.ID_Art=57", which matches only
                ' that species.
                RaiseEvent SearchBeobachtungen("tblArten.ID_Art=" & NodeData.ID_Art)

            Case cCMenu_Filter_Beobachtungen_Rekursiv
                Dim SelectedNode As TreeNode = trvArten.SelectedNode
                If SelectedNode Is Nothing Then Exit Sub

                If TypeOf (SelectedNode.Tag) IsNot clsArtNodeData Then Exit Sub
                ' Node-Daten aus Tag des TreeNodes auslesen
                Dim NodeData As clsArtNodeData = CType(SelectedNode.Tag, clsArtNodeData)

                ' Prefix match on SystemCode, so the filter also covers the node's descendants;
                ' with SystemCode 12.3 the clause is tblArten.SystemCode LIKE '12.3%'. Single
                ' quotes inside the code are doubled so the literal stays closed.
                RaiseEvent SearchBeobachtungen("tblArten.SystemCode LIKE '" & Replace(NodeData.SystemCode, "'", "''") & "%'")

            Case cCMenu_Show_Artensteckbrief
                Dim SelectedNode As TreeNode = trvArten.SelectedNode
                If SelectedNode Is Nothing Then Exit Sub

                If TypeOf (SelectedNode.Tag) IsNot clsArtNodeData Then Exit Sub
                ' Node-Daten aus Tag des TreeNodes auslesen
                Dim NodeData As clsArtNodeData = CType(SelectedNode.Tag, clsArtNodeData)

                ' Only the ID is passed on; opening the species profile is left to the event's
                ' subscriber.
                RaiseEvent ShowArtensteckbrief(NodeData.ID_Art)

        End Select
    End Sub

    ''' <summary>
    ''' Definiert den Baum bis zu einer bestimmten Stufe im Root.
    ''' </summary>
    ''' <remarks>Oberste Ebene MUSS eine Kategorie sein!</remarks>
    Public Sub InitTree()
        ' Without an application there is no connection or image list, so the tree is left
        ' untouched.
        If _App Is Nothing Then Exit Sub

        With trvArten
            ' Rebuilds the tree from scratch, discarding every previously loaded level and the
            ' current selection.
            .Nodes.Clear()
            .ShowLines = True
            .ShowRootLines = True
            .ShowPlusMinus = True
            .LabelEdit = False
            .AllowDrop = True
            .ImageList = _App.NetObjects.Functions.GetArtenNodeImageList(_App)
            .Font = _App.Optionen.ViewSettings.ListFont

            ' Sortierung einstellen
            .TreeViewNodeSorter = New clsArtTreeNodeSorter()
            ' Node order comes from clsArtTreeNodeSorter; the tree is still empty when Sort runs
            ' here.
            .Sort()
        End With


        Dim NewNode As TreeNode
        Dim Artdaten As New clsArtNodeData()
        Dim ChildDatas As List(Of clsArtNodeData)

        ' Daten des Root-Knotens mit Start-Parametern belegen
        Artdaten.Table = eTables.tblArten
        ' When Init_Root_Kategorie is 0, Table stays tblArten with ID_Art 0 and the root level is whatever
        ' GetArtenChildNodes returns for that.
        If Me.Init_Root_Kategorie <> 0 Then
            ' With a root category set, the start record is that category with ID_Art 0, so
            ' GetArtenChildNodes returns that category's top-level entries as the root nodes.
            With Artdaten
                .Table = eTables.tblKategorie
                .ID_Kategorie = CInt(Me.Init_Root_Kategorie)
                .ID_Art = 0
            End With
        End If

        ' Root-Childdaten auslesen
        ChildDatas = _App.NetObjects.Functions.GetArtenChildNodes(_App.Database.OLEDBConnection, Artdaten)

        ' Nun die einzelnen Root-Nodes der Struktur erzeugen
        For Each Artdaten In ChildDatas
            ' neuen Knoten erzeugen
            NewNode = New TreeNode(GetNodeText(Artdaten))
            ' Tag and Name are what the rest of the control reads: Tag for the species data, and
            ' Name for the Nodes.Find lookups in GotoArt.
            NewNode.Tag = Artdaten
            NewNode.Name = Artdaten.Path

            ' Füge TreeNode Root ein
            trvArten.Nodes.Add(NewNode)

            With NewNode
                ' A blank child makes the node show a plus sign without loading its real children;
                ' expanding it fires trvArten_BeforeExpand, which replaces this entry with the
                ' children from the database.
                .Nodes.Add(Artdaten.Path & "_EMPTY", "")
                ' Root nodes always use the yellow ball image; per-species images and fonts are
                ' applied only to deeper levels in UpdateNodeChilds.
                .ImageKey = "Ball_Glass_Yellow"
                .SelectedImageKey = "Ball_Glass_Yellow"
            End With
        Next

        ' Gelandene Kategorie merken
        _Loaded_Root_Kategorie = Me.Init_Root_Kategorie
    End Sub

    ''' <summary>
    ''' Lazy-loading hook that runs before every expansion, so a node's children are re-read from
    ''' the database each time it opens, not only the first time.
    ''' </summary>
    Private Sub trvArten_BeforeExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles trvArten.BeforeExpand
        If e.Node Is Nothing Then Exit Sub
        UpdateNodeChilds(e.Node)
        trvArten.Focus()
    End Sub

    Private Function GetNodeText(ByVal oData As clsArtNodeData) As String
        If oData Is Nothing Then Return ""

        ' The label depends on the user's display option; an unknown mode falls back to the
        ' scientific name with author.
        Select Case _App.Optionen.Options.ArtDisplayModus
            Case eArtDisplayModus.Art_Deutsch
                Return oData.Art_Deutsch
            Case eArtDisplayModus.Art_Wissenschaftlich
                Return oData.Art_Wissenschaftlich
            Case eArtDisplayModus.Art_Wissenschaftlich_Autor
                Return oData.Art_Wissenschaftlich_Autor
            Case eArtDisplayModus.Art_Subgenus
                Return oData.Art_Subgenus
            Case eArtDisplayModus.Art_Subgenus_Autor
                Return oData.Art_Subgenus_Autor
            Case Else
                Return oData.Art_Wissenschaftlich_Autor
        End Select
    End Function


    ''' <summary>
    ''' Updated alle Childnodes des Nodes (geladen aus der DB)
    ''' </summary>
    ''' <param name="oNode">Parent-Node</param>
    Private Sub UpdateNodeChilds(ByVal oNode As TreeNode)
        ' Nodes without clsArtNodeData, such as the blank entries, are never expanded from the
        ' database.
        If oNode Is Nothing Then Exit Sub
        If TypeOf (oNode.Tag) IsNot clsArtNodeData Then Exit Sub

        ' The wait cursor and BeginUpdate cover both the query and the rebuild; they are reset
        ' only at the end of this method.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        trvArten.BeginUpdate()

        ' Removes the blank entry and any children from an earlier expansion before the fresh
        ' query result is added, so children are never duplicated.
        oNode.Nodes.Clear()
        Dim NewNode As TreeNode
        Dim ChildDatas As List(Of clsArtNodeData) = _App.NetObjects.Functions.GetArtenChildNodes(_App.Database.OLEDBConnection, CType(oNode.Tag, clsArtNodeData))

        For Each oArtData As clsArtNodeData In ChildDatas
            NewNode = New TreeNode(GetNodeText(oArtData))
            NewNode.Tag = oArtData
            NewNode.Name = oArtData.Path

            oNode.Nodes.Add(NewNode)

            With NewNode
                ' Each child gets its own blank entry so every level can be expanded; if its query
                ' then returns nothing, the node is simply left with no children.
                .Nodes.Add(oArtData.Path & "_EMPTY", "")
                ' Image, colour and font style are chosen from the species ID, taxon type and taxa
                ' status rather than being fixed as on the root level.
                Dim NodeStyle As BaseClasses.clsFunctions.udtNodeStyle = _App.NetObjects.Functions.GetArtenNodeStyle(oArtData.ID_Art, oArtData.ID_ArtenTyp, oArtData.ID_TaxaStatus)
                .ImageKey = NodeStyle.ImageKey
                .SelectedImageKey = NodeStyle.ImageKey
                .ForeColor = NodeStyle.FontColor
                ' The node font is derived from the tree's current font with only the style
                ' changed.
                .NodeFont = New Drawing.Font(trvArten.Font, NodeStyle.FontStyle)
            End With

        Next

        trvArten.EndUpdate()
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the property grid with one species' details from a single query; the grid's layout
    ''' stays suspended throughout and is resumed on every exit path.
    ''' </summary>
    Private Sub RefreshArtDetailsEx(ByVal ID_Art As Integer)
        Dim i As Integer = 0
        Dim Value As String = ""
        ' 65 is the character code of "A" and is raised by one per section, so the categories are
        ' prefixed "A: Artbezeichnung", "B: Einordnung", "C: Weitere Daten" and "D: ID-Werte",
        ' keeping this order when they are sorted by name.
        Dim IemCount As Integer = 65
        Dim sSQL As New Text.StringBuilder


        Me.PropertyGridEx.SuspendLayout()
        Me.PropertyGridEx.Items.Clear()
        ' ID_Art 0 (no selection, or a node without species data) leaves the grid empty without
        ' running a query.
        If ID_Art = 0 Then
            Me.PropertyGridEx.Refresh()
            Me.PropertyGridEx.ResumeLayout(True)
            Exit Sub
        End If

        sSQL.Append("SELECT tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor, ")
        sSQL.Append("tblArten.Art_User AS Art_User, tblArten.Autor AS Autor, ")
        sSQL.Append("tblArten.ID_TaxaStatus AS ID_TaxaStatus, tblArten.ID_Kategorie AS ID_Kategorie, tblArten.SysCode AS SysCode, ")
        sSQL.Append("tblArten.wwSysCode AS wwSysCode, tblArten.Euring AS Euring, tblArten.Code_EU AS Code_EU, ")
        sSQL.Append("tblArten.ID_Art AS ID_Art, tblArten.ID_Parent AS ID_Parent, tblArten.SystemCode AS SystemCode, tblArten.EUNomen AS EUNomen, ")
        sSQL.Append("tblArtenSecundum.Secundum AS Secundum, tblArtenTyp.Beschreibung AS Artentyp, ")
        sSQL.Append("tblArtengruppen.Gruppe AS Gruppe, tblArtengruppen.Gruppe_wiss AS Gruppe_wiss, ")
        sSQL.Append("tblArtenMemos.Synonyme AS Synonyme ")
        sSQL.Append("FROM tblArten ")
        sSQL.Append("LEFT OUTER JOIN tblArtenSecundum ON tblArten.ID_Secundum = tblArtenSecundum.ID_Secundum ")
        sSQL.Append("LEFT OUTER JOIN tblArtenTyp ON tblArten.ID_ArtenTyp = tblArtenTyp.ID_ArtenTyp ")
        sSQL.Append("LEFT OUTER JOIN tblArtengruppen ON tblArten.ID_Gruppe = tblArtengruppen.ID_Gruppe ")
        sSQL.Append("LEFT OUTER JOIN tblArtenMemos ON tblArten.ID_Art = tblArtenMemos.ID_Art ")
        ' The left outer joins keep the species row even when it has no Secundum, type, group or
        ' memo; those columns then arrive as DBNull, and NZ turns them into empty strings below.
        sSQL.Append("WHERE tblArten.ID_Art=" & ID_Art)

        Dim DS As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        ' A missing data set or an empty result, for example for an ID that no longer exists, also
        ' leaves the grid empty.
        If DS Is Nothing Then
            Me.PropertyGridEx.Refresh()
            Me.PropertyGridEx.ResumeLayout(True)
            Exit Sub
        End If
        If DS.Tables(0).Rows.Count = 0 Then
            Me.PropertyGridEx.Refresh()
            Me.PropertyGridEx.ResumeLayout(True)
            Exit Sub
        End If


        With Me.PropertyGridEx
            .Font = _App.Optionen.ViewSettings.ListFont


            ' Artbezeichnung
            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("Art_Deutsch"), ""))
            ' Every value is read from row 0, with NZ replacing DBNull by the given default.
            i = .Items.Add("Artbezeichnung (deutsch)", Value, True, Chr(IemCount) & ": Artbezeichnung", "deutsche Artbezeichnung der Art", True)

            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("Art_Wissenschaftlich"), ""))
            i = .Items.Add("Artbezeichnung (wissenschaftlich)", Value, True, Chr(IemCount) & ": Artbezeichnung", "wissenschaftliche Artbezeichnung der Art", True)

            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("Autor"), ""))
            i = .Items.Add("Autor", Value, True, Chr(IemCount) & ": Artbezeichnung", "Autor der Art", True)

            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("Secundum"), ""))
            i = .Items.Add("Secundum", Value, True, Chr(IemCount) & ": Artbezeichnung", "Secundum der Art", True)

            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("Art_User"), ""))
            i = .Items.Add("Artbezeichnung (Benutzer)", Value, True, Chr(IemCount) & ": Artbezeichnung", "benutzerdefinierte Artbezeichnung der Art", True)

            ' Synonyms are stored separated by "|"; "a|b" is shown as "a, b".
            Value = NZ(DS.Tables(0).Rows(0).Item("Synonyme"), "").ToString.Replace("|", ", ")
            i = .Items.Add("Artbezeichnung (andere)", Value, True, Chr(IemCount) & ": Artbezeichnung", "andere Schreibweisen für die Art", True)


            ' Einordnung
            IemCount += 1
            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("ArtenTyp"), ""))
            i = .Items.Add("Taxon-Typ", Value, True, Chr(IemCount) & ": Einordnung", "Taxon-Typ der Art", True)

            ' Numeric status codes are translated as 0 valid taxon, 1 invalid taxon and 2 synonym,
            ' and any other number is shown blank; a non-numeric value is shown unchanged.
            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("ID_TaxaStatus"), 0))
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then
                Select Case CInt(Value)
                    Case 0 : Value = "gültiges Taxon"
                    Case 2 : Value = "Synonym"
                    Case 1 : Value = "ungültiges Taxon"
                    Case Else : Value = ""
                End Select
            End If
            i = .Items.Add("Taxon-Status", Value, True, Chr(IemCount) & ": Einordnung", "Taxon-Status der Art", True)


            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("Gruppe"), ""))
            i = .Items.Add("Gruppe", Value, True, Chr(IemCount) & ": Einordnung", "Artengruppe der Art", True)

            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("Gruppe_wiss"), ""))
            i = .Items.Add("Gruppe (wissenschaftlich)", Value, True, Chr(IemCount) & ": Einordnung", "Artengruppe der Art", True)

            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("ID_Kategorie"), ""))
            ' The stored category number is cast to eKategorie and shown by its enum description
            ' rather than as the raw number.
            i = .Items.Add("Kategorie", GetEnumDescription(CType(CInt(Value), eKategorie)), True, Chr(IemCount) & ": Einordnung", "Kategorie der Art", True)

            ' Weitere Daten
            IemCount += 1
            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("SysCode"), ""))
            i = .Items.Add("SysCode", Value, True, Chr(IemCount) & ": Weitere Daten", "SysCode der Art", True)

            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("wwSysCode"), ""))
            i = .Items.Add("SysCode (weltweit)", Value, True, Chr(IemCount) & ": Weitere Daten", "SysCode (weltweit) der Art", True)

            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("Euring"), ""))
            i = .Items.Add("Euring", Value, True, Chr(IemCount) & ": Weitere Daten", "Euring-Code der Art", True)

            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("EUNomen"), ""))
            i = .Items.Add("EU-Nomen", Value, True, Chr(IemCount) & ": Weitere Daten", "EU-Nomen der Art", True)

            Value = CStr(NZ(DS.Tables(0).Rows(0).Item("Code_EU"), ""))
            i = .Items.Add("Code-EU", Value, True, Chr(IemCount) & ": Weitere Daten", "Code-EU der Art", True)

            ' ID-Werte
            IemCount += 1
            ' This value is the requested ID itself, not one read from the result row.
            i = .Items.Add("ID_Art", ID_Art, True, Chr(IemCount) & ": ID-Werte", "ID_Art der Art", True)

            Value = NZ(DS.Tables(0).Rows(0).Item("ID_Parent"), "")
            i = .Items.Add("ID_Parent", Value, True, Chr(IemCount) & ": ID-Werte", "ID_Parent der Art", True)

            Value = NZ(DS.Tables(0).Rows(0).Item("SystemCode"), "")
            i = .Items.Add("System-Code", Value, True, Chr(IemCount) & ": ID-Werte", "System-Code der Art", True)


            .AutoSizeProperties = False
            .Refresh()
        End With
        Me.PropertyGridEx.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Every selection change, including those made by GotoArt and by right-clicks, reloads the
    ''' detail grid.
    ''' </summary>
    Private Sub trvArten_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvArten.AfterSelect

        RefreshArtDetailsEx(Me.ID_Art_Selected)
    End Sub

    ''' <summary>
    ''' Finds a species in the tree, expanding its ancestors level by level until its node has been
    ''' loaded, then selects it and scrolls it to the top. At least one argument must be given; an
    ''' empty SystemCode is looked up in tblArten by ID_Art.
    ''' </summary>
    Public Sub GotoArt(ByVal SystemCode As String, ByVal ID_Art As Integer)
        Dim ListInsert As New List(Of String)
        If SystemCode.Trim = "" And ID_Art = 0 Then Exit Sub
        If SystemCode.Trim = "" Then
            SystemCode = CStr(NZ(Me.Application.Database.DLookup("SystemCode", "tblArten", "ID_Art=" & ID_Art), ""))
        End If


        Dim LastPointPos As Integer
        Dim DotTemp As String
        Dim stemp As String
        stemp = SystemCode

        If (stemp = CStr(ID_Art) OrElse stemp.EndsWith("." & ID_Art)) = False Then
            stemp = SystemCode & "." & ID_Art
        End If

        If trvArten.Nodes.Find(stemp, True).Length > 0 Then
            trvArten.SelectedNode = trvArten.Nodes.Find(stemp, True)(0)
        End If

        If trvArten.Nodes.Find(stemp, True).Length > 0 Then
            trvArten.TopNode = trvArten.Nodes.Find(stemp, True)(0)
        Else
            ' If the node is not loaded yet, walk up the key one dot segment at a time, collecting
            ' ancestor keys in top-down order, until an ancestor already in the tree is reached or
            ' no dot remains.
            DotTemp = stemp
            Do
                LastPointPos = DotTemp.LastIndexOf(".")
                If LastPointPos = -1 Then
                    Exit Do
                End If

                DotTemp = DotTemp.Substring(0, LastPointPos)

                ListInsert.Insert(0, GetSystemCode(DotTemp))

                If trvArten.Nodes.Find(GetSystemCode(DotTemp), True).Length > 0 Then
                    Exit Do
                End If
            Loop

            ' Expanding each ancestor fires BeforeExpand, which loads its children so that the
            ' next key in the list can be found; if any key is missing, the method stops without
            ' selecting anything.
            For Each nodesel As String In ListInsert
                If trvArten.Nodes.Find(nodesel, True).Length = 0 Then
                    Exit Sub
                Else
                    trvArten.Nodes.Find(nodesel, True)(0).Expand()

                End If
            Next


            If trvArten.Nodes.Find(stemp, True).Length > 0 Then
                trvArten.SelectedNode = trvArten.Nodes.Find(stemp, True)(0)
                trvArten.TopNode = trvArten.Nodes.Find(stemp, True)(0)

            End If
        End If

    End Sub
    ''' <summary>
    ''' Pads an ancestor code to three dot-separated parts with ".0": 12 becomes 12.0.0, 12.3
    ''' becomes 12.3.0, and a code with two or more dots is returned unchanged.
    ''' </summary>
    Private Function GetSystemCode(ByVal sTemp As String) As String

        If sTemp.IndexOf(".") = -1 Then
            Return sTemp & ".0.0"
        End If

        If sTemp.IndexOf(".") = sTemp.LastIndexOf(".") Then
            Return sTemp & ".0"
        Else
            Return sTemp
        End If
    End Function

    ''' <summary>
    ''' A right-click makes the clicked node the selected one, so the context menu commands, which
    ''' read SelectedNode, act on it; the new selection also refreshes the detail grid through
    ''' AfterSelect.
    ''' </summary>
    Private Sub trvArten_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvArten.NodeMouseClick
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                trvArten.SelectedNode = e.Node

        End Select
    End Sub

    ' Default: Tree
    Public Property Init_Root_Kategorie As eKategorie

End Class
