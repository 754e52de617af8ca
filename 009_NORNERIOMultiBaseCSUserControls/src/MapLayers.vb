' Shows the layers of a clsMapLayers collection (pm) as a Krypton list and turns user actions into
' events; it never changes pm itself. RefreshGrid rebuilds the list from pm, and the host is
' expected to call it again after it handles an event. The Application setter must run before the
' context menu exists, because the menu's icons come from _App. Right-click menu commands,
' drag-and-drop reordering and double-click all end in RaiseEvent calls. Position numbers sent
' with Layer_ChangePosition count from the bottom row of the list, so the last row is 0.
#Region "Imports"

Imports NORNERIO.MultiBaseCS.BaseClasses

Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

#End Region

Public Class MapLayers

#Region "Variablendeklarationen"

    Private Const cErrorSource As String = "MultiBaseCS.UserControls"
    Private Const cErrorModul As String = "MapLayers"

    ''' <summary>
    ''' Set only through the Application property; RefreshGrid and _ContextMenu_Opening dereference
    ''' it, so the Application property must be set before either of them runs.
    ''' </summary>
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Row picked up on left mouse-down; while it is Nothing, MouseMove and DragOver do nothing.
    ''' </summary>
    Private _DragItem As ComponentFactory.Krypton.Toolkit.KryptonListItem = Nothing
    ''' <summary>
    ''' List index the dragged row currently sits at; DragOver updates it after each live move so
    ''' the same index does not trigger another move.
    ''' </summary>
    Private _DragItemIndex As Integer = 0
    Private _HoverItemIndex As Integer = -1
    ''' <summary>
    ''' Where the left button went down; a drag starts only once the pointer has left this exact
    ''' point.
    ''' </summary>
    Private _DragStartMousePosition As Point = New Point(0, 0)
    ''' <summary>
    ''' Key of the row under the pointer when the menu opened, or empty if the click was on blank
    ''' space; single-layer commands act on this key, not on the selection.
    ''' </summary>
    Private _ContextMenuLayerKey As String = ""
    ''' <summary>
    ''' First selected key seen by SelectionChanged; RefreshGrid uses it to restore the selection
    ''' after clearing the list.
    ''' </summary>
    Private _LastSelectedLayerKey As String = ""

    Private _IsLoading As Boolean = False

#End Region

#Region "ContextMenu Variables"

    ''' <summary>
    ''' Built by Create_ContextMenu and declared WithEvents only so that its Opening event can be
    ''' handled.
    ''' </summary>
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing

#End Region

#Region "Events"

    Public Event Layer_SelectionChanged()
    Public Event Layer_OpenProperties(LayerKey As String)
    Public Event Layer_Remove(LayerKeys As List(Of String))
    Public Event Layer_SetVisible(LayerKeys As List(Of String), NewVisibleStatus As Boolean)
    Public Event Layer_ChangePosition(LayerKey As String, NewPosition As Integer)
    Public Event Layer_Zoom(LayerKey As String)
    Public Event Layer_ShowTable(LayerKey As String)

#End Region

#Region "Konstanten"

    ''' <summary>
    ''' Each ID's text is used both as the menu item's key and as its Tag, so the values need only
    ''' be distinct.
    ''' </summary>
    Private Const cMenu_Layer_Visible_On As Integer = 2001
    Private Const cMenu_Layer_Visible_Off As Integer = 2002
    Private Const cMenu_Layer_Remove As Integer = 2003
    Private Const cMenu_Layer_Properties As Integer = 2004
    Private Const cMenu_Layer_Top As Integer = 2005
    Private Const cMenu_Layer_Up As Integer = 2006
    Private Const cMenu_Layer_Down As Integer = 2007
    Private Const cMenu_Layer_Bottom As Integer = 2008
    Private Const cMenu_Layer_Seperator As Integer = 2009
    Private Const cMenu_Layer_Zoom As Integer = 2010
    Private Const cMenu_Layer_ShowTable As Integer = 2011
    Private Const cMenu_Layer_ShowTable_Seperator As Integer = 2012

#End Region

#Region "Enums"

    Public Enum ePositionMode As Integer
        DotSpatial = 1
        GMap = 2
    End Enum

#End Region

#Region "Öffentliche Variablen"

    Public Property IsForWebTileMap() As Boolean = False
    Public Property pm() As clsMapLayers
    Public Property PositionMode() As ePositionMode = ePositionMode.DotSpatial

#End Region

#Region "Öffentliche Eigenschaften"

    ''' <summary>
    ''' Counts every selected row, so it can exceed 1 when the list allows multi-selection; the
    ''' context menu uses it to enable commands.
    ''' </summary>
    Public ReadOnly Property SelectedLayerCount() As Integer
        Get
            Return lstLayers.SelectedItems.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns empty unless exactly one row is selected; otherwise it returns that row's Tag text,
    ''' which RefreshGrid set to the layer key.
    ''' </summary>
    Public ReadOnly Property SelectedLayer() As String
        Get
            If lstLayers.SelectedItems.Count <> 1 Then Return ""
            Return NZ(CType(lstLayers.SelectedItems.Item(0), ComponentFactory.Krypton.Toolkit.KryptonListItem).Tag.ToString, "")
        End Get
    End Property

    ''' <summary>
    ''' Keys of all selected rows in selection-collection order; this list is what the remove and
    ''' visibility commands raise.
    ''' </summary>
    Public ReadOnly Property SelectedLayers() As List(Of String)
        Get
            Dim Result As New List(Of String)
            If (lstLayers.SelectedItems.Count = 0) Then Return Result

            For Each LayerItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstLayers.SelectedItems
                Result.Add(LayerItem.Tag.ToString)
            Next

            Return Result
        End Get
    End Property

    <Browsable(False)>
    <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' A Nothing value is ignored, so an existing menu is kept; any other value rebuilds
            ' the whole context menu with that application's icons.
            If value Is Nothing Then Exit Property
            _App = value
            Create_ContextMenu()
        End Set
    End Property

#End Region

#Region "Öffentliche Methoden"

    ''' <summary>
    ''' Compares trimmed, lower-cased keys and selects only the first match; an unmatched key leaves
    ''' the current selection unchanged.
    ''' </summary>
    Public Sub SetSelectedLayer(LayerKey As String)

        If lstLayers.Items.Count = 0 Then Exit Sub

        For Each lst As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstLayers.Items
            If lst.Tag.ToString.Trim.ToLower = LayerKey.Trim.ToLower Then
                lstLayers.SelectedItem = lst
                Exit For
            End If
        Next

    End Sub

#End Region

#Region "Menü"

    ''' <summary>
    ''' The constant's text goes in twice; _ContextMenu_Opening later looks each item up by that
    ''' text, and Menu_Clicked reads the number back from the Tag.
    ''' </summary>
    Private Sub Create_ContextMenu()
        Dim iControls As New clsControls

        If _App Is Nothing Then Exit Sub

        _ContextMenu = New ContextMenuStrip
        _ContextMenu.LayoutStyle = ToolStripLayoutStyle.Table

        '############################################################################################################
        iControls.AddToolStripMenuItem(_ContextMenu, cMenu_Layer_Visible_On.ToString,
                                       "Layer einschalten", cMenu_Layer_Visible_On.ToString,
                                       _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Share_02_16x16),
                                       "Layer einschalten",
                                       ToolStripItemDisplayStyle.ImageAndText,
                                       AddressOf Menu_Clicked, Keys.None)

        iControls.AddToolStripMenuItem(_ContextMenu, cMenu_Layer_Visible_Off.ToString,
                                       "Layer ausschalten", cMenu_Layer_Visible_Off.ToString,
                                       _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Attentioce_13_16x16),
                                       "Layer ausschalten",
                                       ToolStripItemDisplayStyle.ImageAndText,
                                       AddressOf Menu_Clicked, Keys.None)

        ' Separators given an empty name are never looked up, so they stay visible; only the two
        ' named separators are hidden in _ContextMenu_Opening.
        iControls.AddToolStripSeparator(_ContextMenu, "", Nothing)

        '############################################################################################################
        iControls.AddToolStripMenuItem(_ContextMenu, cMenu_Layer_Top.ToString,
                                       "Layer nach ganz oben", cMenu_Layer_Top.ToString,
                                       _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ArrowLineTop_16x16),
                                       "Layer nach ganz oben",
                                       ToolStripItemDisplayStyle.ImageAndText,
                                       AddressOf Menu_Clicked, Keys.None)
        iControls.AddToolStripMenuItem(_ContextMenu, cMenu_Layer_Up.ToString,
                                       "Layer nach oben", cMenu_Layer_Up.ToString,
                                       _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ArrowUp_16x16),
                                       "Layer nach oben",
                                       ToolStripItemDisplayStyle.ImageAndText,
                                       AddressOf Menu_Clicked, Keys.None)
        iControls.AddToolStripMenuItem(_ContextMenu, cMenu_Layer_Down.ToString,
                                       "Layer nach unten", cMenu_Layer_Down.ToString,
                                       _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ArrowDown_16x16),
                                       "Layer nach unten",
                                       ToolStripItemDisplayStyle.ImageAndText,
                                       AddressOf Menu_Clicked, Keys.None)
        iControls.AddToolStripMenuItem(_ContextMenu, cMenu_Layer_Bottom.ToString,
                                       "Layer nach ganz unten", cMenu_Layer_Bottom.ToString,
                                       _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ArrowLineBottom_16x16),
                                       "Layer nach ganz unten",
                                       ToolStripItemDisplayStyle.ImageAndText,
                                       AddressOf Menu_Clicked, Keys.None)

        iControls.AddToolStripSeparator(_ContextMenu, cMenu_Layer_Seperator.ToString, Nothing)

        '############################################################################################################
        iControls.AddToolStripMenuItem(_ContextMenu, cMenu_Layer_Zoom.ToString,
                                       "Auf Layer zoomen", cMenu_Layer_Zoom.ToString,
                                       _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ZoomToLayer_16x16),
                                       "Auf Layer zoomen",
                                       ToolStripItemDisplayStyle.ImageAndText,
                                       AddressOf Menu_Clicked, Keys.None)

        iControls.AddToolStripMenuItem(_ContextMenu, cMenu_Layer_Remove.ToString,
                                       "Layer entfernen", cMenu_Layer_Remove.ToString,
                                       _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.CloseRed_16x16),
                                       "Layer entfernen",
                                       ToolStripItemDisplayStyle.ImageAndText,
                                       AddressOf Menu_Clicked, Keys.None)

        iControls.AddToolStripSeparator(_ContextMenu, "", Nothing)

        iControls.AddToolStripMenuItem(_ContextMenu, cMenu_Layer_ShowTable.ToString,
                                       "Attributtabelle anzeigen", cMenu_Layer_ShowTable.ToString,
                                       _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ShowTable_16x16),
                                       "Attributtabelle anzeigen",
                                       ToolStripItemDisplayStyle.ImageAndText,
                                       AddressOf Menu_Clicked, Keys.None)

        iControls.AddToolStripSeparator(_ContextMenu, cMenu_Layer_ShowTable_Seperator.ToString, Nothing)

        '############################################################################################################
        iControls.AddToolStripMenuItem(_ContextMenu, cMenu_Layer_Properties.ToString,
                                       "Eigenschaften", cMenu_Layer_Properties.ToString,
                                       _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PropertyBlue_16x16),
                                       "Eigenschaften",
                                       ToolStripItemDisplayStyle.ImageAndText,
                                       AddressOf Menu_Clicked, Keys.None)

        ' Attached to the Krypton list, so the menu opens on a right-click anywhere in it,
        ' including blank space.
        lstLayers.ContextMenuStrip = _ContextMenu

    End Sub

    ''' <summary>
    ''' Every item routes here; the numeric Tag picks the command. Move, properties, zoom and table
    ''' act on the right-clicked layer and quit if there is none. Remove and visibility act on the
    ''' whole selection.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim val As Object = Nothing
        Dim iMenu As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)

        If iMenu IsNot Nothing Then val = iMenu.Tag

        If IsNumber(val) Then

            Select Case CInt(val)

                Case cMenu_Layer_Bottom
                    If _ContextMenuLayerKey.Trim = "" Then Exit Sub
                    ' 0 is the bottom of the order, matching how DragDrop counts positions.
                    RaiseEvent Layer_ChangePosition(_ContextMenuLayerKey, 0)

                Case cMenu_Layer_Top
                    If _ContextMenuLayerKey.Trim = "" Then Exit Sub
                    RaiseEvent Layer_ChangePosition(_ContextMenuLayerKey, pm.Count - 1)

                Case cMenu_Layer_Down
                    If _ContextMenuLayerKey.Trim = "" Then Exit Sub
                    ' PositionIndex is flipped to a bottom-based count before stepping. Example:
                    ' Count 5, PositionIndex 1 gives idx 3, so position 2 is raised; idx 0 means
                    ' the layer is already at the bottom and nothing is raised.
                    Dim idx As Integer = pm.PositionIndex(_ContextMenuLayerKey)
                    idx = pm.Count - 1 - idx
                    If idx <= 0 Then Exit Sub
                    RaiseEvent Layer_ChangePosition(_ContextMenuLayerKey, idx - 1)

                Case cMenu_Layer_Up
                    If _ContextMenuLayerKey.Trim = "" Then Exit Sub
                    ' Same flip as for Down, then one step higher. Example: Count 5, PositionIndex
                    ' 0 gives idx 4, which equals Count-1, so the sub exits instead of raising 5.
                    Dim idx As Integer = pm.PositionIndex(_ContextMenuLayerKey)
                    idx = pm.Count - 1 - idx
                    If idx >= pm.Count - 1 Then Exit Sub
                    RaiseEvent Layer_ChangePosition(_ContextMenuLayerKey, idx + 1)

                Case cMenu_Layer_Properties
                    If _ContextMenuLayerKey.Trim = "" Then Exit Sub
                    RaiseEvent Layer_OpenProperties(_ContextMenuLayerKey)

                Case cMenu_Layer_Remove
                    ' Raised even when the selection is empty; _ContextMenu_Opening disables this
                    ' item in that case.
                    RaiseEvent Layer_Remove(SelectedLayers)

                Case cMenu_Layer_Visible_Off
                    RaiseEvent Layer_SetVisible(SelectedLayers, False)

                Case cMenu_Layer_Visible_On
                    RaiseEvent Layer_SetVisible(SelectedLayers, True)

                Case cMenu_Layer_Zoom
                    If _ContextMenuLayerKey.Trim = "" Then Exit Sub
                    RaiseEvent Layer_Zoom(_ContextMenuLayerKey)

                Case cMenu_Layer_ShowTable
                    If _ContextMenuLayerKey.Trim = "" Then Exit Sub
                    RaiseEvent Layer_ShowTable(_ContextMenuLayerKey)

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Clears and refills the list from pm in index order. Each row's Tag holds the layer key, so
    ''' every other method can map rows back to layers. Hidden layers show the warning icon instead
    ''' of their own image.
    ''' </summary>
    Public Sub RefreshGrid()
        Dim CurrentlyActiveRowIndices As SortedList(Of Integer, Integer) = New SortedList(Of Integer, Integer)
        Dim Row As ComponentFactory.Krypton.Toolkit.KryptonListItem
        Dim i As Integer

        _IsLoading = True

        ' Clearing and reselecting can fire SelectedIndexChanged, so hosts may receive
        ' Layer_SelectionChanged during a refresh.
        lstLayers.Items.Clear()

        For i = 0 To pm.Count - 1

            Row = New ComponentFactory.Krypton.Toolkit.KryptonListItem
            With Row
                .Tag = pm.Layer(i).Key
                .ShortText = pm.Layer(i).Caption

                If pm.Layer(i).IsVisible Then
                    .Image = pm.Layer(i).Image
                Else
                    .Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Attentioce_13_16x16)
                End If

            End With

            Dim idx As Integer = lstLayers.Items.Add(Row)

        Next

        With lstLayers
            ' Set on both the Krypton wrapper and its inner ListBox; the drag handlers are
            ' attached to the inner ListBox in the constructor.
            .AllowDrop = True
            .ListBox.AllowDrop = True

        End With

        ' The previous selection is restored first. If no row matches it, the first row is
        ' selected so a non-empty list always ends with one row selected.
        SetSelectedLayer(_LastSelectedLayerKey)

        If lstLayers.Items.Count > 0 Then
            If SelectedLayer = "" Then lstLayers.SelectedItem = lstLayers.Items.Item(0)
        End If

        _IsLoading = False

    End Sub

#End Region 'E.f.Menü

#Region "Drag && Drop"

    ''' <summary>
    ''' Starts the drag only while the left button is held and the pointer has moved off the
    ''' mouse-down point. DoDragDrop blocks until the drop ends, and DragOver and DragDrop then do
    ''' the live reordering.
    ''' </summary>
    Private Sub lstLayers_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Dim iPunkt As Point
        Dim iOver As Integer = lstLayers.IndexFromPoint(e.Location)
        If _DragItem IsNot Nothing Then
            Select Case e.Button
                Case System.Windows.Forms.MouseButtons.Left
                    iPunkt = New Point(e.X, e.Y)
                    '    mouse left button click and drag to  reorder items

                    If _DragStartMousePosition.X <> iPunkt.X Or _DragStartMousePosition.Y <> iPunkt.Y Then
                        DoDragDrop(_DragItem, DragDropEffects.Move)
                    End If

                Case System.Windows.Forms.MouseButtons.Right
                    '    mouse right button click context menu

            End Select
        End If

    End Sub
    ''' <summary>
    ''' Reads the static Control.MouseButtons, so a right-button press never arms a drag; the
    ''' context menu path stays separate.
    ''' </summary>
    Private Sub lstLayers_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If System.Windows.Forms.Control.MouseButtons <> MouseButtons.Left Then Exit Sub
        _DragItem = lstLayers.SelectedItem
        _DragItemIndex = lstLayers.SelectedIndex
        _DragStartMousePosition = New Point(e.X, e.Y)
    End Sub
    ''' <summary>
    ''' Clears the drag state so that a later MouseMove without a fresh mouse-down cannot start a
    ''' drag.
    ''' </summary>
    Private Sub lstLayers_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        _DragItem = Nothing
        _DragItemIndex = -1
    End Sub
    ''' <summary>
    ''' Moves the dragged row within the list while the pointer hovers, so the user sees the new
    ''' order before dropping. pm is untouched until DragDrop raises the event.
    ''' </summary>
    Private Sub lstLayers_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs)
        If _DragItem Is Nothing Then Exit Sub

        ' DragEventArgs gives screen coordinates, so they are converted to client coordinates
        ' before the hit test.
        Dim DropIndex As Integer = lstLayers.IndexFromPoint(PointToClient(New Point(e.X, e.Y)))


        If DropIndex = _DragItemIndex Then Exit Sub

        lstLayers.Items.Remove(_DragItem)

        ' An index of -1 means the pointer is below the last row, so the row is appended to the
        ' end.
        If DropIndex = -1 Then
            lstLayers.Items.Add(_DragItem)
        Else
            lstLayers.Items.Insert(DropIndex, _DragItem)
        End If

        _DragItemIndex = DropIndex
        lstLayers.SelectedItem = _DragItem
        e.Effect = DragDropEffects.Move

    End Sub
    ''' <summary>
    ''' Leaving the list cancels the drag. RefreshGrid rebuilds the list from pm, which undoes any
    ''' live moves DragOver made.
    ''' </summary>
    Private Sub lstLayers_DragLeave(sender As Object, e As EventArgs)
        _DragItem = Nothing
        _DragItemIndex = -1
        RefreshGrid()
    End Sub
    ''' <summary>
    ''' Finds where DragOver left the row and converts its list index to a bottom-based position.
    ''' Example: with 4 rows, dropping at index 0 raises 3 and dropping at index 3 raises 0.
    ''' </summary>
    Private Sub lstLayers_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs)
        Dim iRow As ComponentFactory.Krypton.Toolkit.KryptonListItem

        For i = 0 To lstLayers.Items.Count - 1

            iRow = lstLayers.Items.Item(i)
            If iRow Is _DragItem Then
                RaiseEvent Layer_ChangePosition(iRow.Tag.ToString, lstLayers.Items.Count - 1 - i)
                Exit For
            End If

        Next

        _DragItem = Nothing
        _DragItemIndex = -1

    End Sub
    ''' <summary>
    ''' Opens properties for the row under the pointer; a double-click on blank space hits -1 and
    ''' raises nothing.
    ''' </summary>
    Private Sub lstLayers_DoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        Dim idx As Integer = lstLayers.IndexFromPoint(New Point(e.X, e.Y))
        If idx = -1 Then Exit Sub
        Dim iRow As ComponentFactory.Krypton.Toolkit.KryptonListItem = lstLayers.Items.Item(idx)

        If iRow Is Nothing Then Exit Sub

        RaiseEvent Layer_OpenProperties(iRow.Tag)
    End Sub

#End Region

#Region "ContextMenu Öffnen"

    ''' <summary>
    ''' Runs before the menu shows. It selects the row under the pointer, records its key, and then
    ''' sets which items are shown and enabled.
    ''' </summary>
    Private Sub _ContextMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
        Dim iRow As ComponentFactory.Krypton.Toolkit.KryptonListItem

        _ContextMenuLayerKey = ""
        ' MousePosition is in screen coordinates, so it is converted to client coordinates before
        ' the hit test.
        Dim idx As Integer = lstLayers.IndexFromPoint(PointToClient(New Point(MousePosition.X, MousePosition.Y)))

        If idx = -1 Then GoTo Weiter
        If lstLayers.Items.Count <= idx Then GoTo Weiter
        iRow = CType(lstLayers.Items.Item(idx), ComponentFactory.Krypton.Toolkit.KryptonListItem)

        If iRow Is Nothing Then GoTo Weiter
        lstLayers.SelectedItem = iRow
        _ContextMenuLayerKey = iRow.Tag.ToString

' Reached on every path. With no row hit, _ContextMenuLayerKey stays empty, which disables every
' single-layer command below.
Weiter:
        ' Reordering, the attribute table and their separators are shown only when the application
        ' type is above 200.
        _ContextMenu.Items.Item(cMenu_Layer_Bottom.ToString).Visible = (_App.Version.AppType > 200)
        _ContextMenu.Items.Item(cMenu_Layer_Down.ToString).Visible = (_App.Version.AppType > 200)
        _ContextMenu.Items.Item(cMenu_Layer_Top.ToString).Visible = (_App.Version.AppType > 200)
        _ContextMenu.Items.Item(cMenu_Layer_Up.ToString).Visible = (_App.Version.AppType > 200)
        _ContextMenu.Items.Item(cMenu_Layer_Seperator.ToString).Visible = (_App.Version.AppType > 200)
        _ContextMenu.Items.Item(cMenu_Layer_ShowTable.ToString).Visible = (_App.Version.AppType > 200)
        _ContextMenu.Items.Item(cMenu_Layer_ShowTable_Seperator.ToString).Visible = (_App.Version.AppType > 200)

        ' Zoom is offered only when the control is flagged for a web tile map, whatever the
        ' application type.
        _ContextMenu.Items.Item(cMenu_Layer_Zoom.ToString).Visible = IsForWebTileMap

        '###################################################################################################################################

        _ContextMenu.Items.Item(cMenu_Layer_Bottom.ToString).Enabled = (pm.Count > 1) And (_ContextMenuLayerKey.Trim <> "") And (SelectedLayerCount = 1)
        ' Moving needs at least two layers, a right-clicked row and exactly one selected row.
        ' Example: right-clicking blank space with two rows selected disables all four move items.
        _ContextMenu.Items.Item(cMenu_Layer_Down.ToString).Enabled = (pm.Count > 1) And (_ContextMenuLayerKey.Trim <> "") And (SelectedLayerCount = 1)
        _ContextMenu.Items.Item(cMenu_Layer_Top.ToString).Enabled = (pm.Count > 1) And (_ContextMenuLayerKey.Trim <> "") And (SelectedLayerCount = 1)
        _ContextMenu.Items.Item(cMenu_Layer_Up.ToString).Enabled = (pm.Count > 1) And (_ContextMenuLayerKey.Trim <> "") And (SelectedLayerCount = 1)

        _ContextMenu.Items.Item(cMenu_Layer_Properties.ToString).Enabled = (_ContextMenuLayerKey.Trim <> "") And (SelectedLayerCount = 1)
        _ContextMenu.Items.Item(cMenu_Layer_Zoom.ToString).Enabled = (_ContextMenuLayerKey.Trim <> "") And (SelectedLayerCount = 1)
        _ContextMenu.Items.Item(cMenu_Layer_ShowTable.ToString).Enabled = (_ContextMenuLayerKey.Trim <> "") And (SelectedLayerCount = 1)

        ' Remove and visibility work on the whole selection, so they need only one or more
        ' selected rows.
        _ContextMenu.Items.Item(cMenu_Layer_Remove.ToString).Enabled = (SelectedLayerCount > 0)
        _ContextMenu.Items.Item(cMenu_Layer_Visible_Off.ToString).Enabled = (SelectedLayerCount > 0)
        _ContextMenu.Items.Item(cMenu_Layer_Visible_On.ToString).Enabled = (SelectedLayerCount > 0)

    End Sub

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' The mouse and drag events come from the wrapped WinForms ListBox rather than from the
    ''' Krypton control, so the handlers are attached there by hand.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        AddHandler lstLayers.ListBox.MouseDown, AddressOf lstLayers_MouseDown
        AddHandler lstLayers.ListBox.MouseUp, AddressOf lstLayers_MouseUp
        AddHandler lstLayers.ListBox.MouseMove, AddressOf lstLayers_MouseMove
        AddHandler lstLayers.ListBox.DragOver, AddressOf lstLayers_DragOver
        AddHandler lstLayers.ListBox.DragDrop, AddressOf lstLayers_DragDrop
        AddHandler lstLayers.ListBox.DoubleClick, AddressOf lstLayers_DoubleClick
        AddHandler lstLayers.ListBox.DragLeave, AddressOf lstLayers_DragLeave

    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Remembers only the first selected key for RefreshGrid. An empty selection keeps the old key,
    ''' yet the event is still raised.
    ''' </summary>
    Private Sub lstLayers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstLayers.SelectedIndexChanged

        If SelectedLayers.Count > 0 Then _LastSelectedLayerKey = SelectedLayers(0)

        RaiseEvent Layer_SelectionChanged()
    End Sub

#End Region

End Class
