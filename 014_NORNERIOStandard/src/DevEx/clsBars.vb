' Builds and drives XtraBars toolbars, a status bar, submenus and their entries on a host form
' through a single BarManager. Each factory method creates an item, registers it in the manager's
' Items collection and links it onto a bar or submenu. Items created with an integer id are also
' recorded in _ItemsById and tagged with a clsRibbonTag. The indexed properties (enabled, checked,
' visible, caption, progress) then reach items by that id alone, so callers need no item
' references. The manager must exist before anything else, so the constructor runs first, then
' CreateToolBar or CreateStatusBar, then the Add methods.
Imports System.Drawing
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Namespace DevEx
   Public Class clsBars
      ''' <summary>
      ''' Source of the 16-pixel icons that AddButton and AddCheckButton resolve from an eIcons16
      ''' value.
      ''' </summary>
      Private _Res As New clsRessourcen
      Private _Manager As BarManager
      Private _Host As ContainerControl
      ''' <summary>
      ''' Maps each registered id to its item; RegisterId fills it and ClearSubItems prunes it. A
      ''' later registration with the same id replaces the earlier entry, so lookups return the most
      ''' recently created item.
      ''' </summary>
      Private _ItemsById As New Dictionary(Of Integer, DevExpress.XtraBars.BarItem)
      ''' <summary>
      ''' Per bar, the status field added most recently; AddStatus uses it to give only the last
      ''' field on each bar the default border.
      ''' </summary>
      Private _LetztesStatusfeld As New Dictionary(Of DevExpress.XtraBars.Bar, DevExpress.XtraBars.BarStaticItem)
      Private Const cHelpInfo As String = "Taste F1 drücken, um die Hilfe aufzurufen"

      ''' <summary>
      ''' When a components container is passed, the manager is created inside it and so shares that
      ''' container's lifetime; otherwise it stands alone. Customization and moving bars are
      ''' switched off so users cannot rearrange what the code builds.
      ''' </summary>
      Public Sub New(Host As ContainerControl, Components As System.ComponentModel.IContainer)
         _Host = Host

         If Components IsNot Nothing Then
            _Manager = New BarManager(Components)
         Else
            _Manager = New BarManager()
         End If

         _Manager.Form = Host
         _Manager.AllowCustomization = False
         _Manager.AllowMoveBarOnToolbar = False
         _Manager.AllowQuickCustomization = False
      End Sub

      Public ReadOnly Property Manager As BarManager
         Get
            Return _Manager
         End Get
      End Property

      ''' <summary>
      ''' Creates an empty top-docked toolbar on the shared manager that fills its whole row and
      ''' cannot be closed, dragged or customized.
      ''' </summary>
      Public Function CreateToolBar() As DevExpress.XtraBars.Bar
         Dim barTools As New DevExpress.XtraBars.Bar(_Manager, "ToolBar") With {.DockStyle = BarDockStyle.Top}
#Region "Options"
         With barTools.OptionsBar
            .AllowQuickCustomization = False
            .DisableClose = True
            .DisableCustomization = True
            .DrawDragBorder = False
            .UseWholeRow = True
         End With
#End Region
         Return barTools
      End Function

      Public Function CreateStatusBar() As DevExpress.XtraBars.Bar
         Dim barStatus As New DevExpress.XtraBars.Bar(_Manager, "StatusBar") With {.DockStyle = BarDockStyle.Bottom}
#Region "Options"
         With barStatus.OptionsBar
            .AllowQuickCustomization = False
            .DisableClose = True
            .DisableCustomization = True
            .DrawDragBorder = False
            .UseWholeRow = True
         End With
#End Region
         ' Making this bar the manager's status bar means a second call replaces the previously
         ' assigned status bar.
         _Manager.StatusBar = barStatus
         Return barStatus
      End Function

#Region "Buttons"

      ''' <summary>
      ''' Creates a push button on oBar and returns it. Id feeds the id lookup and GetId; the image
      ''' comes from _Res for the enum value; a non-None shortcut is both bound and shown in the
      ''' menu and the tooltip. BeginGroup and KeyTip belong to the link, so they affect only this
      ''' placement, while AlignRight is set on the item itself.
      ''' </summary>
      Public Function AddButton(oBar As DevExpress.XtraBars.Bar,
                                Text As String,
                                Id As Integer,
                                ImageEnum16 As eIcons16,
                                Optional ShortcutKeys As System.Windows.Forms.Keys = System.Windows.Forms.Keys.None,
                                Optional KeyTip As String = "",
                                Optional ClickHandler As DevExpress.XtraBars.ItemClickEventHandler = Nothing,
                                Optional BeginGroup As Boolean = False,
                                Optional AccessibleDescription As String = "",
                                Optional AccessibleName As String = "",
                                Optional AlignRight As Boolean = False) As DevExpress.XtraBars.BarButtonItem

         Dim bi As New DevExpress.XtraBars.BarButtonItem()
         bi.Caption = Text
         ' Names cannot span lines, so a two-line caption such as "Neue" & vbCrLf & "Datei" is
         ' named "Neue Datei".
         bi.Name = Text.Replace(vbCrLf, " ")
         bi.PaintStyle = BarItemPaintStyle.Standard
         bi.ImageOptions.Image = _Res.GetImage(ImageEnum16)

         If ShortcutKeys <> Keys.None Then
            bi.ItemShortcut = New BarShortcut(ShortcutKeys)
            bi.ShowItemShortcut = DefaultBoolean.True
         End If

         ' Registration replaces any Tag set earlier, so the item's Tag always holds the
         ' clsRibbonTag after this point.
         RegisterId(bi, Id)
         ApplyAccessibility(bi, Text, AccessibleName, AccessibleDescription, System.Windows.Forms.AccessibleRole.PushButton)
         bi.SuperTip = BuildSuperTip(Text, AccessibleDescription, ShortcutKeys)

         If ClickHandler IsNot Nothing Then
            AddHandler bi.ItemClick, ClickHandler
         End If

         ' The item is added to the manager first and linked to the bar afterwards, which keeps
         ' every item under this manager's ownership.
         _Manager.Items.Add(bi)

         ' AddItem returns the new link, and BeginGroup and KeyTip are set on that link rather
         ' than on the item.
         Dim link As DevExpress.XtraBars.BarItemLink = oBar.AddItem(bi)
         link.BeginGroup = BeginGroup
         link.KeyTip = KeyTip

         If AlignRight Then
            bi.Alignment = BarItemLinkAlignment.Right
         End If

         Return bi
      End Function

      ''' <summary>
      ''' Works like AddButton but creates a toggle item with the CheckButton role. The shortcut is
      ''' bound here, but ShowItemShortcut is left at its default, so the key may not appear beside
      ''' the caption; it still shows in the tooltip.
      ''' </summary>
      Public Function AddCheckButton(oBar As DevExpress.XtraBars.Bar,
                                Text As String,
                                Id As Integer,
                                ImageEnum16 As eIcons16,
                                Optional ShortcutKeys As System.Windows.Forms.Keys = System.Windows.Forms.Keys.None,
                                Optional KeyTip As String = "",
                                Optional ClickHandler As DevExpress.XtraBars.ItemClickEventHandler = Nothing,
                                Optional BeginGroup As Boolean = False,
                                Optional AccessibleDescription As String = "",
                                Optional AccessibleName As String = "",
                                Optional AlignRight As Boolean = False) As DevExpress.XtraBars.BarCheckItem

         Dim bi As New DevExpress.XtraBars.BarCheckItem()
         bi.Caption = Text
         bi.Name = Text.Replace(vbCrLf, " ")
         bi.PaintStyle = BarItemPaintStyle.Standard
         bi.ImageOptions.Image = _Res.GetImage(ImageEnum16)

         If ShortcutKeys <> Keys.None Then
            bi.ItemShortcut = New BarShortcut(ShortcutKeys)
         End If

         RegisterId(bi, Id)
         ApplyAccessibility(bi, Text, AccessibleName, AccessibleDescription, System.Windows.Forms.AccessibleRole.CheckButton)
         bi.SuperTip = BuildSuperTip(Text, AccessibleDescription, ShortcutKeys)

         If ClickHandler IsNot Nothing Then
            AddHandler bi.ItemClick, ClickHandler
         End If

         _Manager.Items.Add(bi)

         Dim link As DevExpress.XtraBars.BarItemLink = oBar.AddItem(bi)
         link.BeginGroup = BeginGroup
         link.KeyTip = KeyTip

         If AlignRight Then
            bi.Alignment = BarItemLinkAlignment.Right
         End If

         Return bi
      End Function
#End Region

#Region "Untermenüs"

      ''' <summary>
      ''' Adds a drop-down submenu to a bar and registers it under Id, so GetSubItem can retrieve it
      ''' later to fill or clear it. No image is assigned and the paint style shows only the
      ''' caption.
      ''' </summary>
      Public Function AddSubMenu(oBar As DevExpress.XtraBars.Bar,
                                 Text As String,
                                 Id As Integer,
                                 Optional KeyTip As String = "",
                                 Optional BeginGroup As Boolean = False,
                                 Optional AccessibleDescription As String = "",
                                 Optional AccessibleName As String = "") As DevExpress.XtraBars.BarSubItem

         Dim sub_item As New DevExpress.XtraBars.BarSubItem()
         sub_item.Caption = Text
         sub_item.Name = Text.Replace(vbCrLf, " ")
         sub_item.PaintStyle = BarItemPaintStyle.Caption

         RegisterId(sub_item, Id)
         ApplyAccessibility(sub_item, Text, AccessibleName, AccessibleDescription, System.Windows.Forms.AccessibleRole.MenuItem)
         sub_item.SuperTip = BuildSuperTip(Text, AccessibleDescription, Keys.None)

         _Manager.Items.Add(sub_item)

         Dim link As DevExpress.XtraBars.BarItemLink = oBar.AddItem(sub_item)
         link.BeginGroup = BeginGroup
         link.KeyTip = KeyTip

         Return sub_item
      End Function
#End Region

      ''' <summary>
      ''' Adds an initially empty status text field. Spring takes precedence over Width. For
      ''' example, Width 150 without Spring gives a fixed 150-pixel field, while Width 0 without
      ''' Spring sizes the field to its content. The caption is set later through the Caption
      ''' property by id.
      ''' </summary>
      Public Function AddStatus(oBar As DevExpress.XtraBars.Bar,
                                Id As Integer,
                                Optional Width As Integer = 0,
                                Optional Spring As Boolean = False,
                                Optional ClickHandler As DevExpress.XtraBars.ItemClickEventHandler = Nothing,
                                Optional AccessibleDescription As String = "") As DevExpress.XtraBars.BarStaticItem

         Dim ss As New BarStaticItem
         ss.Caption = ""
         ss.Name = "status_" & Id.ToString
         ss.PaintStyle = BarItemPaintStyle.CaptionGlyph

         If Spring Then
            ss.AutoSize = BarStaticItemSize.Spring
         ElseIf Width > 0 Then
            ss.AutoSize = BarStaticItemSize.None
            ss.Width = Width
         Else
            ss.AutoSize = BarStaticItemSize.Content
         End If

         RegisterId(ss, Id)
         ApplyAccessibility(ss, "", "", AccessibleDescription, System.Windows.Forms.AccessibleRole.StaticText)

         If ClickHandler IsNot Nothing Then
            AddHandler ss.ItemClick, ClickHandler
         End If

         ' When fields A, B and C are added to one bar in turn, A and B end with the Office2003
         ' border and only C keeps the default border.
         Dim altesStatusfeld As BarStaticItem = Nothing
         If _LetztesStatusfeld.TryGetValue(oBar, altesStatusfeld) Then
            altesStatusfeld.Border = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
         End If

         ss.Border = DevExpress.XtraEditors.Controls.BorderStyles.Default
         _LetztesStatusfeld(oBar) = ss

         _Manager.Items.Add(ss)
         oBar.AddItem(ss)

         Return ss
      End Function

      ''' <summary>
      ''' Adds a progress bar ranging from 0 to Maximum, starting at 0 and EditWidth pixels wide.
      ''' The RepositoryItemProgressBar holds the range, which ProgressMaximum and the clamp in
      ''' ProgressValue read back later.
      ''' </summary>
      Public Function AddProgress(oBar As DevExpress.XtraBars.Bar,
                                  Id As Integer,
                                  Optional Width As Integer = 100,
                                  Optional Maximum As Integer = 100,
                                  Optional AccessibleDescription As String = "") As BarEditItem

         Dim pb As New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
         pb.Minimum = 0
         pb.Maximum = Maximum
         pb.ShowTitle = False

         ' The repository item is registered with the manager before the edit item refers to it,
         ' so the manager owns the editor settings as well.
         _Manager.RepositoryItems.Add(pb)

         Dim edit As New DevExpress.XtraBars.BarEditItem()
         edit.Name = "progress_" & Id.ToString
         edit.Edit = pb
         edit.EditValue = 0
         edit.EditWidth = Width
         edit.PaintStyle = BarItemPaintStyle.Caption

         RegisterId(edit, Id)
         ApplyAccessibility(edit, "", "", AccessibleDescription, System.Windows.Forms.AccessibleRole.ProgressBar)

         _Manager.Items.Add(edit)

         oBar.AddItem(edit)

         Return edit
      End Function

#Region "Kontextmenü-Einträge"

      ''' <summary>
      ''' Adds a nested submenu under an existing submenu. It takes no id, so it is never registered
      ''' and is reachable only through the returned reference or through ClearSubItems on an
      ''' ancestor.
      ''' </summary>
      Public Function AddMenuSub(Parent As DevExpress.XtraBars.BarSubItem,
                                 Text As String,
                                 Optional Image As Image = Nothing,
                                 Optional AccessibleDescription As String = "",
                                 Optional BeginGroup As Boolean = False) As DevExpress.XtraBars.BarSubItem

         Dim sub_item As New DevExpress.XtraBars.BarSubItem()
         sub_item.Caption = Text
         sub_item.Name = Text.Replace(vbCrLf, " ")
         If Image IsNot Nothing Then
            sub_item.ImageOptions.Image = Image
         End If

         ApplyAccessibility(sub_item, Text, "", AccessibleDescription, System.Windows.Forms.AccessibleRole.MenuItem)
         sub_item.SuperTip = BuildSuperTip(Text, AccessibleDescription, Keys.None)

         _Manager.Items.Add(sub_item)

         Dim link As DevExpress.XtraBars.BarItemLink = Parent.AddItem(sub_item)
         link.BeginGroup = BeginGroup

         Return sub_item
      End Function

      ''' <summary>
      ''' Overload keyed by a caller-supplied Tag instead of an id. The item is not registered, so
      ''' GetBarItem cannot find it, and GetId returns 0 for it unless the Tag is itself a
      ''' clsRibbonTag. When an Integer is passed, VB picks the Id overload instead, because Integer
      ''' matches exactly while Object needs a widening conversion.
      ''' </summary>
      Public Function AddMenuCheck(Parent As DevExpress.XtraBars.BarSubItem,
                                   Text As String,
                                   Tag As Object,
                                   ClickHandler As DevExpress.XtraBars.ItemClickEventHandler,
                                   Optional Image As Image = Nothing,
                                   Optional AccessibleDescription As String = "",
                                   Optional BeginGroup As Boolean = False) As DevExpress.XtraBars.BarCheckItem

         Dim bc As New DevExpress.XtraBars.BarCheckItem()
         bc.Caption = Text
         bc.Name = Text.Replace(vbCrLf, " ")
         bc.Tag = Tag
         If Image IsNot Nothing Then
            bc.ImageOptions.Image = Image
         End If

         ApplyAccessibility(bc, Text, "", AccessibleDescription, System.Windows.Forms.AccessibleRole.CheckButton)
         bc.SuperTip = BuildSuperTip(Text, AccessibleDescription, Keys.None)

         If ClickHandler IsNot Nothing Then
            AddHandler bc.ItemClick, ClickHandler
         End If

         _Manager.Items.Add(bc)

         Dim link As DevExpress.XtraBars.BarItemLink = Parent.AddItem(bc)
         link.BeginGroup = BeginGroup

         Return bc
      End Function

      ''' <summary>
      ''' Tag-based menu button without an image parameter. Like the Tag overload of AddMenuCheck,
      ''' it is not entered in the id lookup, and handlers must identify it through the Tag they
      ''' supplied.
      ''' </summary>
      Public Function AddMenuButton(Parent As DevExpress.XtraBars.BarSubItem,
                                    Text As String,
                                    Tag As Object,
                                    ClickHandler As DevExpress.XtraBars.ItemClickEventHandler,
                                    Optional AccessibleDescription As String = "",
                                    Optional BeginGroup As Boolean = False) As DevExpress.XtraBars.BarButtonItem

         Dim bi As New DevExpress.XtraBars.BarButtonItem()
         bi.Caption = Text
         bi.Name = Text.Replace(vbCrLf, " ")
         bi.Tag = Tag

         ApplyAccessibility(bi, Text, "", AccessibleDescription, System.Windows.Forms.AccessibleRole.MenuItem)
         bi.SuperTip = BuildSuperTip(Text, AccessibleDescription, Keys.None)

         If ClickHandler IsNot Nothing Then
            AddHandler bi.ItemClick, ClickHandler
         End If

         _Manager.Items.Add(bi)

         Dim link As DevExpress.XtraBars.BarItemLink = Parent.AddItem(bi)
         link.BeginGroup = BeginGroup

         Return bi
      End Function

      ''' <summary>
      ''' Id-based menu check item, registered so that IsChecked(Id) and IsEnabled(Id) work on it.
      ''' RegisterId overwrites Tag with the clsRibbonTag, which is why this overload accepts no
      ''' Tag.
      ''' </summary>
      Public Function AddMenuCheck(Parent As DevExpress.XtraBars.BarSubItem,
                                   Text As String,
                                   Id As Integer,
                                   ClickHandler As DevExpress.XtraBars.ItemClickEventHandler,
                                   Optional Image As Image = Nothing,
                                   Optional AccessibleDescription As String = "",
                                   Optional BeginGroup As Boolean = False) As DevExpress.XtraBars.BarCheckItem

         Dim bc As New DevExpress.XtraBars.BarCheckItem()
         bc.Caption = Text
         bc.Name = Text.Replace(vbCrLf, " ")
         If Image IsNot Nothing Then
            bc.ImageOptions.Image = Image
         End If

         RegisterId(bc, Id)
         ApplyAccessibility(bc, Text, "", AccessibleDescription, System.Windows.Forms.AccessibleRole.CheckButton)
         bc.SuperTip = BuildSuperTip(Text, AccessibleDescription, Keys.None)

         If ClickHandler IsNot Nothing Then
            AddHandler bc.ItemClick, ClickHandler
         End If

         _Manager.Items.Add(bc)

         Dim link As DevExpress.XtraBars.BarItemLink = Parent.AddItem(bc)
         link.BeginGroup = BeginGroup

         Return bc
      End Function

      ''' <summary>
      ''' Id-based menu button with an optional image, registered so that GetId in the click handler
      ''' returns Id.
      ''' </summary>
      Public Function AddMenuButton(Parent As DevExpress.XtraBars.BarSubItem,
                                    Text As String,
                                    Id As Integer,
                                    ClickHandler As DevExpress.XtraBars.ItemClickEventHandler,
                                    Optional Image As Image = Nothing,
                                    Optional AccessibleDescription As String = "",
                                    Optional BeginGroup As Boolean = False) As DevExpress.XtraBars.BarButtonItem

         Dim bi As New DevExpress.XtraBars.BarButtonItem()
         bi.Caption = Text
         bi.Name = Text.Replace(vbCrLf, " ")
         If Image IsNot Nothing Then
            bi.ImageOptions.Image = Image
         End If

         RegisterId(bi, Id)
         ApplyAccessibility(bi, Text, "", AccessibleDescription, System.Windows.Forms.AccessibleRole.MenuItem)
         bi.SuperTip = BuildSuperTip(Text, AccessibleDescription, Keys.None)

         If ClickHandler IsNot Nothing Then
            AddHandler bi.ItemClick, ClickHandler
         End If

         _Manager.Items.Add(bi)

         Dim link As DevExpress.XtraBars.BarItemLink = Parent.AddItem(bi)
         link.BeginGroup = BeginGroup

         Return bi
      End Function
#End Region

#Region "Automatisierte Properties"

      ''' <summary>
      ''' Removes every item below Parent, at any depth, from the links, the manager and the id
      ''' lookup; Parent itself stays in place.
      ''' </summary>
      Public Sub ClearSubItems(Parent As DevExpress.XtraBars.BarSubItem)
         Dim children As New List(Of DevExpress.XtraBars.BarItem)
         ' The whole subtree is gathered before the links are cleared, because clearing Parent's
         ' links would cut off the path to nested items.
         CollectChildren(Parent, children)

         Parent.ItemLinks.Clear()

         For Each child In children
            _Manager.Items.Remove(child)

            ' Only items tagged by RegisterId have an id entry; items built with a caller Tag are
            ' removed from the manager only.
            Dim tag_objekt As clsRibbonTag = TryCast(child.Tag, clsRibbonTag)
            If tag_objekt IsNot Nothing Then
               _ItemsById.Remove(tag_objekt.MenuConstants)
            End If
         Next
      End Sub

      ''' <summary>
      ''' Depth-first walk that appends each linked item before its own children, so one list holds
      ''' the entire subtree.
      ''' </summary>
      Private Sub CollectChildren(Parent As BarSubItem, List As List(Of BarItem))
         For Each link As BarItemLink In Parent.ItemLinks
            List.Add(link.Item)
            If TypeOf link.Item Is DevExpress.XtraBars.BarSubItem Then
               CollectChildren(CType(link.Item, DevExpress.XtraBars.BarSubItem), List)
            End If
         Next
      End Sub

      ''' <summary>
      ''' Maps the flag to Always or Never and ignores a null item, so it can take the result of
      ''' GetBarItem directly.
      ''' </summary>
      Public Sub SetVisible(Item As DevExpress.XtraBars.BarItem, Visible As Boolean)
         If Item Is Nothing Then Exit Sub
         Item.Visibility = If(Visible, DevExpress.XtraBars.BarItemVisibility.Always, DevExpress.XtraBars.BarItemVisibility.Never)
      End Sub

      ''' <summary>
      ''' Replaces the item's tooltip with a title and optional description and no shortcut line; a
      ''' null item is ignored.
      ''' </summary>
      Public Sub SetSuperTip(Item As DevExpress.XtraBars.BarItem, Title As String, Optional Description As String = "")
         If Item Is Nothing Then Exit Sub
         Item.SuperTip = BuildSuperTip(Title, Description, Keys.None)
      End Sub

      ''' <summary>
      ''' Returns Nothing for an unknown id, and every id-based member below treats Nothing as a
      ''' silent no-op.
      ''' </summary>
      Public Function GetBarItem(Id As Integer) As DevExpress.XtraBars.BarItem
         Dim bar_item As DevExpress.XtraBars.BarItem = Nothing
         _ItemsById.TryGetValue(Id, bar_item)

         Return bar_item
      End Function

      ''' <summary>
      ''' Yields Nothing both for an unknown id and for an id whose item is not a submenu.
      ''' </summary>
      Public Function GetSubItem(Id As Integer) As DevExpress.XtraBars.BarSubItem
         Return TryCast(GetBarItem(Id), DevExpress.XtraBars.BarSubItem)
      End Function

      ''' <summary>
      ''' Default indexer, so bars(id) = False disables an item; an unknown id reads as False and
      ''' ignores writes.
      ''' </summary>
      Default Public Property IsEnabled(Id As Integer) As Boolean
         Get
            Dim bar_item As DevExpress.XtraBars.BarItem = GetBarItem(Id)
            Return bar_item IsNot Nothing AndAlso bar_item.Enabled
         End Get
         Set(value As Boolean)
            Dim bar_item As DevExpress.XtraBars.BarItem = GetBarItem(Id)
            If bar_item IsNot Nothing Then
               bar_item.Enabled = value
            End If
         End Set
      End Property

      ''' <summary>
      ''' Works only on BarCheckItem instances; other item types read as False and ignore writes.
      ''' </summary>
      Public Property IsChecked(Id As Integer) As Boolean
         Get
            Dim check As DevExpress.XtraBars.BarCheckItem = TryCast(GetBarItem(Id), DevExpress.XtraBars.BarCheckItem)
            Return check IsNot Nothing AndAlso check.Checked
         End Get
         Set(value As Boolean)
            Dim check As DevExpress.XtraBars.BarCheckItem = TryCast(GetBarItem(Id), DevExpress.XtraBars.BarCheckItem)
            If check IsNot Nothing Then
               check.Checked = value
            End If
         End Set
      End Property

      ''' <summary>
      ''' True only when Visibility is exactly Always, so any other visibility setting reads as
      ''' hidden.
      ''' </summary>
      Public Property IsVisible(Id As Integer) As Boolean
         Get
            Dim bar_item As DevExpress.XtraBars.BarItem = GetBarItem(Id)
            Return bar_item IsNot Nothing AndAlso bar_item.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
         End Get
         Set(value As Boolean)
            SetVisible(GetBarItem(Id), value)
         End Set
      End Property

      ''' <summary>
      ''' An unknown id reads as an empty caption; this is how status fields created empty by
      ''' AddStatus get their text.
      ''' </summary>
      Public Property Caption(Id As Integer) As String
         Get
            Dim bar_item As DevExpress.XtraBars.BarItem = GetBarItem(Id)
            If bar_item IsNot Nothing Then Return bar_item.Caption
            Return ""
         End Get
         Set(value As String)
            Dim bar_item As DevExpress.XtraBars.BarItem = GetBarItem(Id)
            If bar_item IsNot Nothing Then
               bar_item.Caption = value
            End If
         End Set
      End Property

      ''' <summary>
      ''' Sets the image on the item itself, so every link that shows the item changes with it.
      ''' </summary>
      Public Sub SetImage(Id As Integer, Image As System.Drawing.Image)
         Dim bar_item As DevExpress.XtraBars.BarItem = GetBarItem(Id)
         If bar_item IsNot Nothing Then
            bar_item.ImageOptions.Image = Image
         End If
      End Sub

      ''' <summary>
      ''' The getter returns 0 for an unknown id or an empty value. The setter stores values above
      ''' the repository's Maximum as Maximum and other values unchanged.
      ''' </summary>
      Public Property ProgressValue(Id As Integer) As Integer
         Get
            Dim edit As DevExpress.XtraBars.BarEditItem = TryCast(GetBarItem(Id), DevExpress.XtraBars.BarEditItem)
            If edit Is Nothing OrElse edit.EditValue Is Nothing Then Return 0
            Return CInt(edit.EditValue)
         End Get
         Set(value As Integer)
            Dim edit As DevExpress.XtraBars.BarEditItem = TryCast(GetBarItem(Id), DevExpress.XtraBars.BarEditItem)
            If edit Is Nothing Then Exit Property

            ' The clamp uses the current maximum, so after ProgressMaximum(Id) = 50, setting 80
            ' stores 50.
            Dim repo As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar = GetProgressRepository(Id)
            If repo IsNot Nothing AndAlso value > repo.Maximum Then
               edit.EditValue = repo.Maximum
            Else
               edit.EditValue = value
            End If
         End Set
      End Property

      ''' <summary>
      ''' Finds the progress editor settings behind an id, or Nothing if the id does not belong to a
      ''' progress item.
      ''' </summary>
      Private Function GetProgressRepository(Id As Integer) As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
         Dim edit As DevExpress.XtraBars.BarEditItem = TryCast(GetBarItem(Id), DevExpress.XtraBars.BarEditItem)
         If edit Is Nothing Then Return Nothing

         Return TryCast(edit.Edit, DevExpress.XtraEditors.Repository.RepositoryItemProgressBar)
      End Function

      ''' <summary>
      ''' Changing the maximum does not adjust the stored value; only the next write through
      ''' ProgressValue is clamped.
      ''' </summary>
      Public Property ProgressMaximum(Id As Integer) As Integer
         Get
            Dim repo As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar = GetProgressRepository(Id)
            If repo IsNot Nothing Then Return repo.Maximum
            Return 0
         End Get
         Set(value As Integer)
            Dim repo As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar = GetProgressRepository(Id)
            If repo IsNot Nothing Then
               repo.Maximum = value
            End If
         End Set
      End Property

      ''' <summary>
      ''' Read-modify-write through ProgressValue, so the clamp applies. For example, a value of 95
      ''' with Maximum 100 and StepWidth 10 gives 105, which is stored as 100.
      ''' </summary>
      Public Sub PerformStep(Id As Integer, Optional StepWidth As Integer = 1)
         ProgressValue(Id) = ProgressValue(Id) + StepWidth
      End Sub

      ''' <summary>
      ''' Replaces the tooltip of the item registered under Id; an unknown id does nothing.
      ''' </summary>
      Public Sub SetHint(Id As Integer, Title As String, Optional Description As String = "")
         SetSuperTip(GetBarItem(Id), Title, Description)
      End Sub

      ''' <summary>
      ''' Shared so that any click handler can decode its item. It returns the id stored by
      ''' RegisterId, or 0 when the event, the item or the clsRibbonTag is missing.
      ''' </summary>
      Public Shared Function GetId(e As DevExpress.XtraBars.ItemClickEventArgs) As Integer
         If e Is Nothing OrElse e.Item Is Nothing Then Return 0

         Dim tag_objekt As clsRibbonTag = TryCast(e.Item.Tag, clsRibbonTag)
         If tag_objekt Is Nothing Then Return 0

         Return tag_objekt.MenuConstants
      End Function

#End Region

#Region "Helper-Methoden"
      ''' <summary>
      ''' Writes the id to three places: the item's own Id, a clsRibbonTag in Tag that GetId and
      ''' ClearSubItems read, and the lookup dictionary.
      ''' </summary>
      Private Sub RegisterId(Item As DevExpress.XtraBars.BarItem, Id As Integer)
         Item.Id = Id
         Item.Tag = New clsRibbonTag() With {.MenuConstants = Id}
         ' The indexer assignment, unlike Add, does not throw on a duplicate id; the newer item
         ' replaces the older entry.
         _ItemsById(Id) = Item
      End Sub

      ''' <summary>
      ''' AccessibleName falls back to the caption when blank, and line breaks become spaces. The
      ''' parameters must not be Nothing, since Trim and Replace are called on them directly.
      ''' </summary>
      Private Sub ApplyAccessibility(Item As DevExpress.XtraBars.BarItem, Text As String, AccessibleName As String, AccessibleDescription As String, Role As System.Windows.Forms.AccessibleRole)
         ' Doubled ampersands, which escape a literal & in captions, are collapsed. For example,
         ' "Speichern && Schließen" becomes "Speichern & Schließen".
         Item.AccessibleName = (If(AccessibleName.Trim() = "", Text, AccessibleName)).Replace(vbCrLf, " ").Replace("&&", "&")
         Item.AccessibleDescription = AccessibleDescription.Replace(vbCrLf, " ")
         Item.AccessibleRole = Role
      End Sub

      ''' <summary>
      ''' Builds a tooltip with the title on one line, then the description only if it adds
      ''' something, then a separator and a grey shortcut line only if a key is bound.
      ''' </summary>
      Private Function BuildSuperTip(Title As String, Description As String, ShortcutKeys As Keys) As SuperToolTip
         Dim SuperTip As New SuperToolTip()

         Dim h1 As New ToolTipTitleItem()
         h1.Text = Title.Replace(vbCrLf, " ")
         SuperTip.Items.Add(h1)

         ' The description is skipped when it is blank or repeats the title once line breaks
         ' become spaces and both are trimmed. For example, title "Neue" & vbCrLf & "Datei" with
         ' description "Neue Datei" shows the title alone.
         If Description.Trim() <> "" AndAlso Description.Replace(vbCrLf, " ").Trim() <> Title.Replace(vbCrLf, " ").Trim() Then
            Dim t As New ToolTipItem()
            t.Text = Description
            SuperTip.Items.Add(t)
         End If

         ' Keys.None yields an empty string here, so buttons without a shortcut get no separator
         ' or shortcut line.
         Dim shortcut_text As String = GetShortcutDisplayText(ShortcutKeys)
         If shortcut_text.Trim() <> "" Then
            SuperTip.Items.Add(New ToolTipSeparatorItem())

            Dim s As New ToolTipTitleItem()
            s.Text = shortcut_text
            s.Appearance.ForeColor = Color.DarkSlateGray
            SuperTip.Items.Add(s)
         End If

         Return SuperTip
      End Function

      ''' <summary>
      ''' Renders a Keys value in German for tooltips, with the modifiers in the fixed order Strg,
      ''' Umschalt, Alt. For example, Control Or Shift Or S gives "Strg+Umschalt+S".
      ''' </summary>
      Private Function GetShortcutDisplayText(Shortcut As Keys) As String
         Dim modifiers As Keys = Shortcut And Keys.Modifiers
         Dim key_code As Keys = Shortcut And Keys.KeyCode

         Dim result As String = ""
         If (modifiers And Keys.Control) = Keys.Control Then result += "Strg+"
         If (modifiers And Keys.Shift) = Keys.Shift Then result += "Umschalt+"
         If (modifiers And Keys.Alt) = Keys.Alt Then result += "Alt+"
         ' A modifier with no key code gives no text at all, even though a prefix has already been
         ' built.
         If key_code = Keys.None Then Return ""

         ' Key names are rewritten by substring: Add becomes "+", so Ctrl plus the keypad Add key
         ' reads "Strg++". Subtract becomes "-", Next becomes "Bild runter" and PageUp becomes
         ' "Bild hoch".
         Return result + key_code.ToString().Replace("Add", "+").Replace("Subtract", "-").Replace("Next", "Bild runter").Replace("PageUp", "Bild hoch")
      End Function
#End Region
   End Class
End Namespace
