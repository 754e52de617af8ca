' Lets the user pick one region, either from a filterable flat list or from a tree that loads its
' children lazily, and exposes the chosen GUID through Selected_GUID_Region once the dialog closes
' with OK. The constructor restores the window state and builds the header buttons and the list
' context menu, then InitForm fills the type combo, applies the layout for the stored display
' type, builds the tree roots and loads the list. The list reads one DataTable that is queried
' once and cached in _DataTable. A BindingSource filters it using the search text and the
' region-type combo, and typing is debounced by a 500 ms timer. Tree nodes get a placeholder child
' so they show an expand sign, and their real children are read through clsRegion when the node
' expands.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Namespace DevEx

  Public Class frmSearchRegion
    Inherits frmBase

    ''' <summary>
    ''' Key under which the window status, the display type and the list settings are stored.
    ''' </summary>
    Private Const cRegistryName = "UserControls.frmSearchRegion"

#Region "Buttons"
    ''' <summary>
    ''' Identifiers passed to Kopfschaltflaechen to create, show and hide the header buttons;
    ''' Root_CustomButtonClick matches clicks against them.
    ''' </summary>
    Private Const cKnopf_Liste = "Liste"
    Private Const cKnopf_Baum = "Baum"
    Private Const cKnopf_Aktualisieren = "Aktualisieren"
#End Region

    ''' <summary>
    ''' Image key added to the tree's image list in InitTree and used by Knoten.Bild for every node.
    ''' </summary>
    Private Const cBild_Ordner = "Folder"

#Region "Member-Beschreibung"
    ''' <summary>
    ''' Disposed and set to Nothing by ClearData, together with _DataTable, so the next access to
    ''' Regionen queries the database again.
    ''' </summary>
    Private _Binding As BindingSource = Nothing
    Private _DataTable As DataTable = Nothing
    ''' <summary>
    ''' Gates txtSuchwert_ValueChanged. It stays False until InitTree or the Shown event sets it,
    ''' and ClearData switches it off briefly so clearing the search box does not start the timer.
    ''' </summary>
    Private _IsFormLoaded As Boolean = False
    ''' <summary>
    ''' False while RefreshList runs, and also left False when a refresh was skipped in tree mode,
    ''' so the DisplayType setter knows the list still needs loading.
    ''' </summary>
    Private _ListInit As Boolean = False
    ''' <summary>
    ''' Stays empty unless OK or a double click copied a value from the list or tree.
    ''' </summary>
    Private _Selected_GUID_Region As String = ""

    ''' <summary>
    ''' Builds the list's context menu and looks entries up by their ID in
    ''' lstRegionen_ContextMenuOeffnet.
    ''' </summary>
    Private ReadOnly _MenuHelfer As New clsContextMenu
    Private _ContextMenuList As DXPopupMenu = Nothing
    'Einfache Suche
    Private WithEvents _Timer As Timer = Nothing

    ''' <summary>
    ''' Created on first use through the Knoten property.
    ''' </summary>
    Private _Knoten As Baumknoten = Nothing
#End Region

    ''' <summary>
    ''' Read by the caller after the dialog closes; empty if the dialog was cancelled or no valid
    ''' selection existed.
    ''' </summary>
    Public ReadOnly Property Selected_GUID_Region As String
      Get
        Return _Selected_GUID_Region
      End Get
    End Property

#Region "Properties"
    ''' <summary>
    ''' Loads the table on first access, and again after ClearData has reset it.
    ''' </summary>
    Private ReadOnly Property Regionen As DataTable
      Get
        If _DataTable Is Nothing Then FillRegionenDataTable()
        Return _DataTable
      End Get
    End Property
#End Region

#Region "Menü"
    ''' <summary>
    ''' Menu_Clicked compares the clicked item's Tag with this value to pick the action.
    ''' </summary>
    Private Const cCMenu_List_ShowInTree = 200001
#End Region

    Public ReadOnly Property Application As clsApplication
    Private ReadOnly Property Knoten As Baumknoten
      Get
        ' Binds the helper to trvRegionen and the colBezeichnung column, and passes FormatGUID_Std
        ' so keys are normalised the same way everywhere.
        If _Knoten Is Nothing Then _Knoten = New Baumknoten(trvRegionen, colBezeichnung, Function(s As String) FormatGUID_Std(s))
        Return _Knoten
      End Get
    End Property

    ''' <summary>
    ''' Stored in the registry as its integer value; List is the default when nothing is stored.
    ''' </summary>
    Public Enum eDisplayType
      List = 1
      Tree = 2
    End Enum

    ''' <summary>
    ''' The getter reads the registry on every call, so the stored setting is the only state for the
    ''' current mode.
    ''' </summary>
    Public Property DisplayType As eDisplayType
      Get
        Return CType(Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "DisplayType", CStr(eDisplayType.List)), eDisplayType)
      End Get
      Set(Value As eDisplayType)
        ' Setting the current mode again does nothing, which avoids a registry write and a
        ' relayout.
        If Value = DisplayType Then Return
        Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "DisplayType", CType(Value, Integer))
        RefreshDesign()
        ' Example: the form starts in tree mode, so InitForm's RefreshList exits early and
        ' _ListInit stays False; the first switch to List then loads the list here.
        If Not _ListInit Then RefreshList(True)
      End Set
    End Property

    ''' <summary>
    ''' The constructor stores Application first because every later step reads it, and it creates
    ''' the context menu before InitForm, which loads the list.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
      Call MyBase.New()
      InitializeComponent()

      ' Assigns the backing field of the read-only auto-property.
      _Application = Application

      KopfschaltflaechenAnlegen()

      Fusszeile.Einrichten(lblTreffer)

      ' Falls back to 800 x 550, centered on screen, when no saved window status exists.
      Application.NetObjects.Controls.RestoreFormStatus(Me, Application.Version.AppTitle, cRegistryName, 800, 550, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)

      ContextMenu_Init()

      InitForm()
    End Sub

    Private Sub KopfschaltflaechenAnlegen()
      With Application.NetObjects.RessourcenFiles
        Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.ListeBullets16), "Listenansicht anzeigen", cKnopf_Liste)
        Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.Hierarchy16), "Baumansicht anzeigen", cKnopf_Baum)
        Kopfschaltflaechen.Anlegen(Root, .GetImage(eIcons16.Refresh), "Ansicht aktualisieren", cKnopf_Aktualisieren)
      End With
    End Sub

    Private Sub ClearData()
      ' Clears the search box without firing a timer restart, then restores the previous flag
      ' value.
      Dim IsLoaded = _IsFormLoaded
      _IsFormLoaded = False
      txtSuchwert.Value = ""
      _IsFormLoaded = IsLoaded

      lstRegionen.AuswahlLeeren()

      _Binding?.Dispose()
      _Binding = Nothing

      _DataTable?.Dispose()
      _DataTable = Nothing
    End Sub

    ''' <summary>
    ''' Builds a DataView row-filter expression. Numeric search text matches ID_Regiontyp exactly,
    ''' and other text is a substring LIKE over four columns. A non-zero combo value is joined with
    ''' AND. Example: text "Berg" and combo 3 give "(Region LIKE '%Berg%' OR Euring ... OR Kuerzel
    ''' LIKE '%Berg%') AND ID_Regiontyp=3". Empty inputs give "", which shows all rows.
    ''' </summary>
    Private Function Filter_User() As String
      Dim SB As New Text.StringBuilder()
      Dim tmpValue As String

      tmpValue = CStr(txtSuchwert.Value)
      If tmpValue.Trim <> "" Then
        If IsNumber(tmpValue) Then
          SB.Append("(ID_Regiontyp=" & tmpValue & ")")
        Else
          Dim Suchtext = FilterWert(tmpValue)
          SB.Append("(")
          SB.Append("Region LIKE '%" & Suchtext & "%'")
          SB.Append(" OR Euring LIKE '%" & Suchtext & "%'")
          SB.Append(" OR Pfad LIKE '%" & Suchtext & "%'")
          SB.Append(" OR Kuerzel LIKE '%" & Suchtext & "%'")
          SB.Append(")")
        End If
      End If

      ' A Nothing value becomes "", and 0 is the combo's default entry; neither adds a condition.
      tmpValue = If(cboRegionenTyp.Value?.ToString(), "")
      If IsNumber(tmpValue) Then
        If CInt(tmpValue) <> 0 Then
          If SB.Length > 0 Then SB.Append(" AND ")
          SB.Append("ID_Regiontyp=" & tmpValue)
        End If
      End If

      Return SB.ToString
    End Function

    ''' <summary>
    ''' Escapes text for a LIKE pattern in a DataColumn expression. Wildcard and bracket characters
    ''' are wrapped in brackets so they match literally, and single quotes are doubled so the string
    ''' literal stays closed. Example: "50%'s" becomes "50[%]''s".
    ''' </summary>
    Private Shared Function FilterWert(Wert As String) As String
      Dim SB As New Text.StringBuilder()
      For Each Zeichen As Char In Wert
        Select Case Zeichen
          Case "["c, "]"c, "*"c, "%"c
            SB.Append("[").Append(Zeichen).Append("]")
          Case "'"c
            SB.Append("''")
          Case Else
            SB.Append(Zeichen)
        End Select
      Next
      Return SB.ToString
    End Function

    ''' <summary>
    ''' Fills the cached table with one query that joins tblRegionen to itself nine times, walking
    ''' up the parent chain. Regiontyp and Pfad are selected as empty strings and filled per row
    ''' afterwards.
    ''' </summary>
    Private Sub FillRegionenDataTable()
      Dim SB As New Text.StringBuilder
      Dim Extension As String = ""
      ' Oracle receives no "AS" before a table alias; every other DBMS gets "AS ".
      Select Case Application.Database.DBMS
        Case Enums.eDBMS.eOracle
        Case Else
          Extension = "AS "
      End Select

      'DataTable definieren
      SB.Append("SELECT tblRegionen.GUID_Region AS GUID_Region, tblRegionen.GUID_Parent AS GUID_Parent, tblRegionen.Region AS Region, tblRegionen.Kuerzel AS Kuerzel, tblRegionen.ID_Regiontyp AS ID_Regiontyp,")
      SB.Append("tblRegionen.Flag_Valid AS Aktuell, tblRegionen.Euring AS Euring, '' AS Regiontyp, '' AS Pfad, tblRegionen.Datum_Start AS Gueltig_Ab, ")
      SB.Append("Parent_1.Region AS Parent_1, Parent_2.Region AS Parent_2, Parent_3.Region AS Parent_3, Parent_4.Region AS Parent_4, Parent_5.Region AS Parent_5, Parent_6.Region AS Parent_6, Parent_7.Region AS Parent_7, Parent_8.Region AS Parent_8, Parent_9.Region AS Parent_9 ")
      SB.Append("FROM tblRegionen ")
      SB.Append("LEFT OUTER JOIN tblRegionen " & Extension & "Parent_1 ON tblRegionen.GUID_Parent = Parent_1.GUID_Region ")
      SB.Append("LEFT OUTER JOIN tblRegionen " & Extension & "Parent_2 ON Parent_1.GUID_Parent = Parent_2.GUID_Region ")
      SB.Append("LEFT OUTER JOIN tblRegionen " & Extension & "Parent_3 ON Parent_2.GUID_Parent = Parent_3.GUID_Region ")
      SB.Append("LEFT OUTER JOIN tblRegionen " & Extension & "Parent_4 ON Parent_3.GUID_Parent = Parent_4.GUID_Region ")
      SB.Append("LEFT OUTER JOIN tblRegionen " & Extension & "Parent_5 ON Parent_4.GUID_Parent = Parent_5.GUID_Region ")
      SB.Append("LEFT OUTER JOIN tblRegionen " & Extension & "Parent_6 ON Parent_5.GUID_Parent = Parent_6.GUID_Region ")
      SB.Append("LEFT OUTER JOIN tblRegionen " & Extension & "Parent_7 ON Parent_6.GUID_Parent = Parent_7.GUID_Region ")
      SB.Append("LEFT OUTER JOIN tblRegionen " & Extension & "Parent_8 ON Parent_7.GUID_Parent = Parent_8.GUID_Region ")
      SB.Append("LEFT OUTER JOIN tblRegionen " & Extension & "Parent_9 ON Parent_8.GUID_Parent = Parent_9.GUID_Region ")
      SB.Append("WHERE tblRegionen.Flag_Deleted=0")

      ' Only the first table of the returned dataset is kept.
      With Application.Database.GetDataset(SB.ToString)
        _DataTable = .Tables(0)
        .Dispose()
      End With

      For Each oRow As DataRow In _DataTable.Rows
        ' A null ID_Regiontyp is treated as 0 before its enum description is looked up.
        oRow("Regiontyp") = clsEnums.GetEnumDescription(CType(NZ(oRow("ID_Regiontyp"), 0), clsEnums.eRegionTyp))

        'Den Pfad aufbauen
        SB.Clear()
        ' Builds the path from the farthest ancestor down to the direct parent and skips empty
        ' levels. Example: Parent_1 "Bayern", Parent_2 "Deutschland", others empty gives
        ' "Deutschland/Bayern". The region's own name is not part of the path, and ancestors above
        ' the ninth level are not reached.
        For i As Integer = 9 To 1 Step -1
          If NZ(oRow("Parent_" & i), "").ToString.Trim = "" Then Continue For
          If SB.Length > 0 Then SB.Append("/")
          SB.Append(NZ(oRow("Parent_" & i), "").ToString.Trim)
        Next
        oRow("Pfad") = SB.ToString
      Next
    End Sub

    ''' <summary>
    ''' List mode shows the list, the hit count and the filter group; tree mode shows only the tree.
    ''' In each mode the header button for the mode already active is hidden.
    ''' </summary>
    Private Sub RefreshDesign()
      Select Case DisplayType
        Case eDisplayType.List
          Sichtbarkeit(itemListe, True)
          Sichtbarkeit(itemTreffer, True)
          Sichtbarkeit(grpFilter, True)
          Sichtbarkeit(itemBaum, False)
          'Kopfschaltflächen
          Kopfschaltflaechen.Zeigen(Root, cKnopf_Liste, False)
          Kopfschaltflaechen.Zeigen(Root, cKnopf_Baum, True)
        Case eDisplayType.Tree
          Sichtbarkeit(itemListe, False)
          Sichtbarkeit(itemTreffer, False)
          Sichtbarkeit(grpFilter, False)
          Sichtbarkeit(itemBaum, True)

          'Kopfschaltflächen
          Kopfschaltflaechen.Zeigen(Root, cKnopf_Liste, True)
          Kopfschaltflaechen.Zeigen(Root, cKnopf_Baum, False)
      End Select
    End Sub

    ''' <summary>
    ''' Ignores layout items that are Nothing.
    ''' </summary>
    Private Shared Sub Sichtbarkeit(Element As BaseLayoutItem, Sichtbar As Boolean)
      If Element Is Nothing Then Exit Sub
      Element.Visibility = If(Sichtbar, LayoutVisibility.Always, LayoutVisibility.Never)
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch with two top-level nodes, each keyed by a fixed GUID. Each
    ''' top-level node gets a placeholder and then has its children loaded at once, so both are
    ''' filled when the tree first appears.
    ''' </summary>
    Private Sub InitTree()
      Dim oNode As DevExpress.XtraTreeList.Nodes.TreeListNode
      Dim oTag As Tag_Regionsdaten

      Dim RessourcenFiles As New clsRessourcen
      Dim ImageList As New ImageList

      With ImageList
        .ColorDepth = ColorDepth.Depth32Bit
        .ImageSize = New Size(16, 16)
        .Images.Add(cBild_Ordner, RessourcenFiles.GetImage(eIcons16.Folder))
      End With

      With trvRegionen
        .BeginUnboundLoad()
        Knoten.Leeren()
        Knoten.Bildstellen_Vergessen()

        With trvRegionen
          ' The new image list is assigned before the old one is disposed, so the tree never
          ' points at a disposed list.
          Dim AlteBildliste = TryCast(.SelectImageList, System.Windows.Forms.ImageList)
          .SelectImageList = ImageList
          AlteBildliste?.Dispose()
          .Appearance.Row.Font = Application.Optionen.ViewSettings.ListFont
          .Appearance.Row.Options.UseFont = True
        End With

        'Wurzelverzeichnis: Region ohne Zuordnung
        oTag = New Tag_Regionsdaten
        ' TreeView_UpdateNodeChilds passes this tag GUID to clsRegion to list the node's children.
        oTag.GUID_Region = "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}"
        oNode = Knoten.Anlegen("{B877B9FE-96F0-418F-8913-5F29EF85C2CB}", "Räumliche Einheiten ohne Zuordnung", Nothing, oTag)
        Knoten.Bild(oNode, cBild_Ordner)

        ' The placeholder gives the node an expand sign; TreeView_UpdateNodeChilds removes it
        ' again.
        Knoten.PlatzhalterAnlegen(oNode)
        .EndUnboundLoad()

        TreeView_UpdateNodeChilds(oNode)

        'Regionen
        .BeginUnboundLoad()
        oTag = New Tag_Regionsdaten
        oTag.GUID_Region = "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}"
        oNode = Knoten.Anlegen("{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", "Räumliche Einheiten", Nothing, oTag)
        Knoten.Bild(oNode, cBild_Ordner)

        Knoten.PlatzhalterAnlegen(oNode)
        .EndUnboundLoad()

        TreeView_UpdateNodeChilds(oNode)

        .Focus()

        ' The last node created, the second top-level node, ends up focused.
        trvRegionen.FocusedNode = oNode

        ' Enables the search-text handler already here, before the Shown event.
        _IsFormLoaded = True
      End With
    End Sub

    ''' <summary>
    ''' Collects the placeholders first and removes them afterwards, because removing them while
    ''' enumerating oNode.Nodes would change the collection during the loop.
    ''' </summary>
    Private Sub PlatzhalterEntfernen(oNode As Nodes.TreeListNode)
      Dim PlatzhalterNodes As New List(Of Nodes.TreeListNode)

      If oNode Is Nothing Then Exit Sub

      For Each ChildNode As Nodes.TreeListNode In oNode.Nodes
        If Knoten.IstPlatzhalter(ChildNode) Then PlatzhalterNodes.Add(ChildNode)
      Next

      For Each oEntry As Nodes.TreeListNode In PlatzhalterNodes
        Knoten.Entfernen(oEntry)
      Next
    End Sub

    ''' <summary>
    ''' Synchronises a node's children with the database. Missing children are added, each with a
    ''' placeholder so it can expand; children no longer returned are removed; existing ones are
    ''' kept. Example: the node shows A and B and the database returns B and C, so C is added, A
    ''' removed and B left untouched. The node's expansion state is restored at the end.
    ''' </summary>
    Private Sub TreeView_UpdateNodeChilds(ByVal oNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
      Dim oRegion As clsRegion = Nothing
      Dim GUID_Region As String
      Dim oChildNode As DevExpress.XtraTreeList.Nodes.TreeListNode
      Dim tmpGUID_Region As String
      Dim tmpText As String
      Dim oTag As Tag_Regionsdaten
      Dim IsExpanded As Boolean
      Dim GUIDList As New List(Of String)

      If oNode Is Nothing Then Exit Sub

      IsExpanded = oNode.Expanded

      oTag = CType(oNode.Tag, Tag_Regionsdaten)
      GUID_Region = FormatGUID_Std(oTag.GUID_Region)

      If GUID_Region.Trim = "" Then Exit Sub
      ' Does nothing without a connection object and opens a closed connection before querying.
      If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
      If Not Application.Database.OLEDBConnection.State = ConnectionState.Open Then Application.Database.OLEDBConnection.Open()

      Me.UseWaitCursor = True
      Me.Cursor = Cursors.WaitCursor

      'nun alle enthaltenen Räume auflisten
      trvRegionen.SuspendLayout()

      ' Lets the wait cursor paint before the query blocks the UI.
      System.Windows.Forms.Application.DoEvents()

      oRegion = New clsRegion(Application, FormatGUID_Std(GUID_Region))

      'notwendige Änderungen am TreeView durchführen
      'Platzhalter entfernen
      PlatzhalterEntfernen(oNode)

      'vorhandene Folgeknoten in einer Liste aufnehmen
      For Each oChildNode In oNode.Nodes
        If TypeOf oChildNode.Tag IsNot Tag_Regionsdaten Then Continue For 'Knoten ohne Datentag interessieren nicht...
        oTag = CType(oChildNode.Tag, Tag_Regionsdaten)
        ' Children keyed by this fixed GUID never enter the removal list, so refreshes leave them
        ' in place.
        If FormatGUID_Std(oTag.GUID_Region) <> "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}" Then GUIDList.Add(FormatGUID_Std(oTag.GUID_Region))
      Next

      If oRegion.Childs(False) > 0 Then
        For i As Integer = 0 To oRegion.Childs(False) - 1
          tmpGUID_Region = FormatGUID_Std(oRegion.ChildData(i, False).GUID_Region)

          ' An existing child is struck from GUIDList, so after the loop GUIDList holds only
          ' children with no database counterpart.
          If Knoten.KindVorhanden(tmpGUID_Region, oNode) Is Nothing Then
            'nicht vorhanden? anlegen
            tmpText = oRegion.ChildData(i, False).Region
            ' The label becomes "Name (Typ)" when a type text exists.
            If oRegion.ChildData(i, False).Regiontyp.Trim <> "" Then tmpText &= " (" & oRegion.ChildData(i, False).Regiontyp & ")"
            oTag = New Tag_Regionsdaten
            oTag.GUID_Region = tmpGUID_Region
            oChildNode = Knoten.Anlegen(tmpGUID_Region, tmpText, oNode, oTag)

            Knoten.PlatzhalterAnlegen(oChildNode)
            Knoten.Bild(oChildNode, cBild_Ordner)
          Else
            GUIDList.Remove(tmpGUID_Region)
          End If
        Next i
      End If

      For Each tmpGUID_Region In GUIDList
        If FormatGUID_Std(tmpGUID_Region) <> "{577DC2F3-4ADA-4996-9A64-ABC5996D03B9}" Then
          ' The same fixed GUID is checked again before removal.
          Knoten.Entfernen(Knoten.KindVorhanden(tmpGUID_Region, oNode))
        End If
      Next

      If IsExpanded Then
        oNode.Expand(False)
      Else
        oNode.Collapse(False) 'das sorgt dafür, dass das Plusszeichen auch bei leeren Einträgen angezeigt wird
      End If

      Me.UseWaitCursor = False
      Me.Cursor = Cursors.Default

      trvRegionen.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Creates the list's context menu with its single entry, wired to Menu_Clicked.
    ''' </summary>
    Private Sub ContextMenu_Init()
      _ContextMenuList = _MenuHelfer.MenueAnlegen(lstRegionen)
      _MenuHelfer.EintragAnlegen(_ContextMenuList, cCMenu_List_ShowInTree, "In Baumansicht anzeigen", Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Hierarchy16), "Zeigt die jeweilige Region in der Baumansicht an", AddressOf Menu_Clicked)
      lstRegionen.ContextMenuDev = _ContextMenuList
    End Sub

    ''' <summary>
    ''' Identifies the clicked entry by its Tag. "Show in tree" requires exactly one selected row
    ''' with a valid GUID, then switches to the tree and reveals that region.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
      Dim ID As Object = Nothing
      If TypeOf sender Is DevExpress.Utils.Menu.DXMenuItem Then
        ID = CType(sender, DevExpress.Utils.Menu.DXMenuItem).Tag
      End If
      If Not IsNumber(ID) Then Exit Sub
      Select Case CInt(ID)
        Case cCMenu_List_ShowInTree
          If Not lstRegionen.AnzahlAusgewaehlt = 1 Then Exit Sub
          Dim GUID_Region = FormatGUID_Std(NZ(lstRegionen.AusgewaehlterWert(0, "GUID_Region"), "").ToString)
          If Not IsGUID(GUID_Region) Then Exit Sub

          ' The mode is switched first so the tree is visible before the node is focused.
          DisplayType = eDisplayType.Tree
          TreeView_ShowRegion(GUID_Region)
      End Select
    End Sub

    ''' <summary>
    ''' Works only in list mode. RefreshData=True drops the cached table and binding so Regionen
    ''' queries the database again, while False only reapplies the filter to the cached rows, as the
    ''' timer and the combo do.
    ''' </summary>
    Private Sub RefreshList(RefreshData As Boolean)
      If DisplayType <> eDisplayType.List Then Exit Sub

      _ListInit = False

      Me.Cursor = Cursors.WaitCursor
      Me.UseWaitCursor = True

      If RefreshData Then
        ClearData()
      End If

      If _Binding Is Nothing Then _Binding = New BindingSource

      With _Binding
        .DataSource = Regionen
        .Filter = Filter_User()
      End With

      Select Case DisplayType
        Case eDisplayType.List
          With lstRegionen
            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
            .IsReadOnly = True

            .BeginUpdate()

            .SetDataSource(_Binding, False, True)

            ' Selects the first row after each load or refilter.
            .ZeileAuswaehlen(0, False)
          End With

          SpaltenGewichteSetzen()

          SetTrefferText()
      End Select

      ' Set before EndUpdate so any handler fired during the redraw already sees the list as
      ' loaded.
      _ListInit = True

      lstRegionen.EndUpdate(True)

      lstRegionen.Refresh()

      Me.Cursor = Cursors.Default
      Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Shows the number of rows that pass the current filter, or "Keine Treffer" when none do.
    ''' </summary>
    Private Sub SetTrefferText()
      If lblTreffer Is Nothing Then Exit Sub

      If lstRegionen.AnzahlZeilenGefiltert > 0 Then
        lblTreffer.Text = FormatTausendertrennzeichen(lstRegionen.AnzahlZeilenGefiltert) & " Treffer"
      Else
        lblTreffer.Text = "Keine Treffer"
      End If
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
      DialogResult = DialogResult.Cancel
      Close()
    End Sub

    ''' <summary>
    ''' Reads the selection from whichever view is currently active.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
      Select Case DisplayType
        Case eDisplayType.List
          SetSelectedItemsFromList()
        Case eDisplayType.Tree
          SetSelectedItemsFromTreeView()
      End Select
      DialogResult = DialogResult.OK
      Close()
    End Sub

    ''' <summary>
    ''' Loads the region types, including an entry with value 0, and selects 0 so the list starts
    ''' unfiltered by type.
    ''' </summary>
    Private Sub FillCombos()
      With cboRegionenTyp
        .Clear()
        .SetDataSource(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.RegionenTyp, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.RegionenTyp), Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.RegionenTyp))
        .Value = CStr(0)
      End With
    End Sub

    ''' <summary>
    ''' Focuses the search box only in list mode and enables search-text handling from now on.
    ''' </summary>
    Private Sub frmSearchRegion_Shown(sender As System.Object, e As EventArgs) Handles Me.Shown
      If Me.DisplayType = eDisplayType.List Then txtSuchwert.Focus()
      _IsFormLoaded = True
    End Sub

    ''' <summary>
    ''' Works as a one-shot: the timer stops itself and then refilters without reloading data.
    ''' </summary>
    Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
      With _Timer
        .Stop()
        .Enabled = False
      End With

      RefreshList(False)
    End Sub

    ''' <summary>
    ''' Hides the key columns and the nine parent columns, which are only needed to build Pfad, and
    ''' gives two columns readable captions.
    ''' </summary>
    Private Sub InitList()
      With lstRegionen
        .AppTitle = Application.Version.AppTitle
        .RegistryName = cRegistryName

        .ShowRowHeaders = True

        'Standard-Kontextmenüs auf die Spaltenköpfe zulassen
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

        .AlternatingRowColor = Application.System.AlternatingRowColor
        .SelectionBackColor = Application.System.SelectionColor

        .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
        .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

        'nicht benötigte Felder ausschließen;

        .ExcludeColumns.Add("GUID_Region")
        .ExcludeColumns.Add("GUID_Parent")
        .ExcludeColumns.Add("ID_Regiontyp")

        .ColumnCaptions_Set("Kuerzel", "Kürzel")
        .ColumnCaptions_Set("Gueltig_Ab", "Gültig ab")

        For i As Integer = 1 To 9
          .ExcludeColumns.Add("Parent_" & i)
        Next
      End With
    End Sub

    ''' <summary>
    ''' Region and Pfad get twice the fill weight of Regiontyp; columns that are absent are skipped.
    ''' </summary>
    Private Sub SpaltenGewichteSetzen()
      Dim Spalten = {"Region", "Pfad"}

      For Each Spalte In Spalten
        If lstRegionen.Column_Contains(Spalte) Then
          lstRegionen.SpalteFuellgewicht(Spalte) = 40
        End If
      Next

      If lstRegionen.Column_Contains("Regiontyp") Then lstRegionen.SpalteFuellgewicht("Regiontyp") = 20
    End Sub

    ''' <summary>
    ''' FillCombos runs before RefreshList because Filter_User reads the combo. The tree is always
    ''' built, whatever mode is active.
    ''' </summary>
    Private Sub InitForm()
      FillCombos()
      RefreshDesign()
      InitTree()
      InitList()
      RefreshList(True)
    End Sub

    Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
      Dim Kennung = Kopfschaltflaechen.KennungVon(e)
      Select Case Kennung
        Case cKnopf_Liste
          Me.DisplayType = eDisplayType.List
        Case cKnopf_Baum
          Me.DisplayType = eDisplayType.Tree
        Case cKnopf_Aktualisieren
          ' Resetting _ListInit here means that, in tree mode where RefreshList exits early, the
          ' list still reloads on the next switch to List.
          _ListInit = False
          RefreshList(True)
          InitTree()
      End Select
    End Sub

    ''' <summary>
    ''' Re-reads a node's children from the database on every expansion, not only the first.
    ''' </summary>
    Private Sub trvRegionen_BeforeExpand(sender As Object, e As BeforeExpandEventArgs) Handles trvRegionen.BeforeExpand
      If e.Node Is Nothing Then Exit Sub
      TreeView_UpdateNodeChilds(e.Node)
      trvRegionen.Focus()
    End Sub

    ''' <summary>
    ''' Expands each ancestor in the order ParentData returns them, and each expansion loads the
    ''' next level through BeforeExpand. If an ancestor's node cannot be found yet, the method stops
    ''' without focusing anything.
    ''' </summary>
    Private Sub TreeView_ShowRegion(ByVal GUID_Region As String)
      Dim oNode As Nodes.TreeListNode
      Dim oRegion As clsRegion

      If Not IsGUID(GUID_Region) Then Exit Sub

      oRegion = New clsRegion(Application, FormatGUID_Std(GUID_Region))

      For i As Integer = 0 To oRegion.Parents - 1
        oNode = Knoten.Knoten(oRegion.ParentData(i).GUID_Region)
        If oNode Is Nothing Then Exit Sub
        oNode.Expand(False)
      Next

      oNode = Knoten.Knoten(GUID_Region)
      If oNode Is Nothing Then Exit Sub

      trvRegionen.FocusedNode = oNode
      trvRegionen.MakeNodeVisible(oNode)
      trvRegionen.Focus()
    End Sub

    ''' <summary>
    ''' Takes the GUID from the focused node's tag, which can also be one of the fixed top-level
    ''' GUIDs.
    ''' </summary>
    Private Sub SetSelectedItemsFromTreeView()
      Dim oNode As Nodes.TreeListNode
      Dim oTag As Tag_Regionsdaten

      oNode = trvRegionen.FocusedNode
      If oNode Is Nothing Then Exit Sub
      If TypeOf oNode.Tag IsNot Tag_Regionsdaten Then Exit Sub
      oTag = CType(oNode.Tag, Tag_Regionsdaten)

      _Selected_GUID_Region = oTag.GUID_Region
    End Sub

    ''' <summary>
    ''' With several rows selected, the last value that is a valid GUID is kept.
    ''' </summary>
    Private Sub SetSelectedItemsFromList()
      Dim SelectedRows = lstRegionen.SelectedValuesList("GUID_Region")

      For Each oRow In SelectedRows
        If Not IsGUID(oRow) Then Continue For
        _Selected_GUID_Region = oRow
      Next
    End Sub

    ''' <summary>
    ''' Only a left double click confirms; it closes with OK using the list's selection.
    ''' </summary>
    Private Sub lstRegionen_CellDoubleClick(ByVal Button As MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles lstRegionen.CellDoubleClick
      If Button <> MouseButtons.Left Then Exit Sub
      SetSelectedItemsFromList()
      DialogResult = DialogResult.OK
      Close()
    End Sub

    ''' <summary>
    ''' Enables "show in tree" only when exactly one row is selected, matching the check in
    ''' Menu_Clicked.
    ''' </summary>
    Private Sub lstRegionen_ContextMenuOeffnet(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles lstRegionen.ContextMenuOeffnet
      _MenuHelfer.Eintrag(cCMenu_List_ShowInTree).Enabled = lstRegionen.AnzahlAusgewaehlt = 1
    End Sub

    ''' <summary>
    ''' Saves the window status under the same key used to restore it in the constructor.
    ''' </summary>
    Private Sub frmSearchRegion_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
      Application.NetObjects.Controls.SaveFormStatus(Me, Application.Version.AppTitle, cRegistryName)
    End Sub

    ''' <summary>
    ''' Combo changes refilter at once, without the typing timer.
    ''' </summary>
    Private Sub cboRegionenTyp_ValueChanged(ByVal Sender As Object) Handles cboRegionenTyp.ValueChanged
      RefreshList(False)
    End Sub

    Private Sub txtSuchwert_ValueChanged(ByVal Sender As Object) Handles txtSuchwert.ValueChanged
      If _IsFormLoaded = False Then Exit Sub

      ReStartTimer()
    End Sub

    ''' <summary>
    ''' Restarts the 500 ms countdown on every change, so the list refilters only 500 ms after the
    ''' last keystroke.
    ''' </summary>
    Private Sub ReStartTimer()
      If _Timer Is Nothing Then _Timer = New Timer

      With _Timer
        .Stop()
        .Enabled = False
        .Interval = 500
        .Enabled = True
        .Start()
      End With
    End Sub

    ''' <summary>
    ''' A refresh requested by the list reloads the data from the database.
    ''' </summary>
    Private Sub lstRegionen_RefreshGrid() Handles lstRegionen.RefreshGrid
      RefreshList(True)
    End Sub

    ''' <summary>
    ''' Column names are compared in lower case, so "Gueltig_Ab" matches whatever case the column
    ''' uses; no cell wraps its text.
    ''' </summary>
    Private Sub lstRegionen_ZelleFormatieren(e As ZellFormatEventArgs) Handles lstRegionen.ZelleFormatieren
      Dim value = e.Spaltenname.Trim.ToLower

      Select Case value
        Case "Gueltig_Ab".ToLower
          e.Format = "dd/MM/yyyy"
      End Select

      e.Umbrechen = False
    End Sub

    ''' <summary>
    ''' Tag object stored on every real tree node; placeholders and other nodes may lack it, which
    ''' is why the code type-checks tags.
    ''' </summary>
    Private Structure Tag_Regionsdaten
      Public GUID_Region As String
    End Structure
  End Class
End Namespace
