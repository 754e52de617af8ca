' Lays out a user control split into two panes: a tree view in a left pane held at a fixed width
' of at least 250 pixels, and a right pane with a navigation bar docked on top, a grouping grid
' filling the middle and a filter bar panel docked at the bottom. InitializeComponent builds and
' arranges these controls, and Dispose releases them. The class also holds numeric IDs for the
' context menu entries of the tree and the grid, fields that record where a context menu was
' opened, and a Win32 message import.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Syncfusion.Drawing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Regionen_Tree
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if releasing the component container
        ' throws.
        Try
            ' InitializeComponent never assigns components, so the Nothing check keeps this from
            ' failing when no extra components were added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose releases the child controls added in InitializeComponent and the
            ' control's own window handle.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Regionen_Tree))
        Dim Bar1 As Syncfusion.Windows.Forms.Tools.Navigation.Bar = New Syncfusion.Windows.Forms.Tools.Navigation.Bar()
        Dim Bar2 As Syncfusion.Windows.Forms.Tools.Navigation.Bar = New Syncfusion.Windows.Forms.Tools.Navigation.Bar()
        Dim Bar3 As Syncfusion.Windows.Forms.Tools.Navigation.Bar = New Syncfusion.Windows.Forms.Tools.Navigation.Bar()
        Me.SplitterMain = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer()
        Me.trvGebiete = New System.Windows.Forms.TreeView()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.GridGroupingEx()
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.SimpleFilterBar = New NORNERIO.Standard.Controls.SimpleFilterBar()
        Me.NavigationView = New Syncfusion.Windows.Forms.Tools.NavigationView()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.NavigationView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitterMain
        '
        Me.SplitterMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitterMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitterMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.trvGebiete)
        Me.SplitterMain.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitterMain.Panel1MinSize = 250
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.GridGroupingControl)
        Me.SplitterMain.Panel2.Controls.Add(Me.KryptonPanel1)
        Me.SplitterMain.Panel2.Controls.Add(Me.NavigationView)
        Me.SplitterMain.Panel2.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.SplitterMain.Panel2MinSize = 200
        Me.SplitterMain.Size = New System.Drawing.Size(888, 492)
        Me.SplitterMain.SplitterDistance = 250
        Me.SplitterMain.TabIndex = 5
        '
        'trvGebiete
        '
        Me.trvGebiete.AllowDrop = True
        Me.trvGebiete.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvGebiete.FullRowSelect = True
        Me.trvGebiete.HideSelection = False
        Me.trvGebiete.Location = New System.Drawing.Point(0, 0)
        Me.trvGebiete.Name = "trvGebiete"
        Me.trvGebiete.Size = New System.Drawing.Size(250, 492)
        Me.trvGebiete.TabIndex = 0
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AllColumns = CType(resources.GetObject("GridGroupingControl.AllColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AllowDropDBFFiles = False
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = True
        Me.GridGroupingControl.AllwaysVisibleColumns = CType(resources.GetObject("GridGroupingControl.AllwaysVisibleColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.GridGroupingControl.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.BackColor = System.Drawing.SystemColors.Window
        Me.GridGroupingControl.ColumnCaptions = CType(resources.GetObject("GridGroupingControl.ColumnCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.GridGroupingControl.ColumnMinWidth = 80
        Me.GridGroupingControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingControl.ExcludeColumns = CType(resources.GetObject("GridGroupingControl.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.GridGroupingEx.eFilterBarModus.Simple
        Me.GridGroupingControl.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControl.IsCanEditCell = False
        Me.GridGroupingControl.IsReadOnly = False
        Me.GridGroupingControl.IsSetColumnsCaptions = True
        Me.GridGroupingControl.IsSetColumnsPosition = True
        Me.GridGroupingControl.IsSetColumnsWidth = True
        Me.GridGroupingControl.IsSetVisibleColumns = True
        Me.GridGroupingControl.IsShowFilterBar = False
        Me.GridGroupingControl.IsToolTipVisible = True
        Me.GridGroupingControl.IsUseAlternatingRowColor = True
        Me.GridGroupingControl.IsUseAutoColumnWidths = False
        Me.GridGroupingControl.IsUseGridLines = False
        Me.GridGroupingControl.IsUseInternColumnRemove = False
        Me.GridGroupingControl.IsUseInternColumnSelection = False
        Me.GridGroupingControl.ListItemFont = NORNERIO.Standard.Controls.GridGroupingEx.eListItemFont.MicrosoftSansSerif
        Me.GridGroupingControl.ListItemSize = NORNERIO.Standard.Controls.GridGroupingEx.eListItemSize.Medium
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 22)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingControl.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.ShowCurrentCellBorderBehavior = Syncfusion.Windows.Forms.Grid.GridShowCurrentCellBorder.GrayWhenLostFocus
        Me.GridGroupingControl.Size = New System.Drawing.Size(633, 372)
        Me.GridGroupingControl.StandardColumns = CType(resources.GetObject("GridGroupingControl.StandardColumns"), System.Collections.Generic.List(Of String))
        Me.GridGroupingControl.TabIndex = 8
        Me.GridGroupingControl.Text = "GridGroupingEx1"
        Me.GridGroupingControl.TextColor = System.Drawing.Color.Black
        Me.GridGroupingControl.TopRowIndex = 2
        Me.GridGroupingControl.UseRightToLeftCompatibleTextBox = True
        Me.GridGroupingControl.VersionInfo = "4.0.0.385"
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.SimpleFilterBar)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 394)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(633, 98)
        Me.KryptonPanel1.TabIndex = 6
        '
        'SimpleFilterBar
        '
        Me.SimpleFilterBar.AllowChangeWildCardModus = False
        Me.SimpleFilterBar.AllowKlammern = True
        Me.SimpleFilterBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SimpleFilterBar.AutoStartSearch = True
        Me.SimpleFilterBar.BackColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.BackgroundColor = System.Drawing.SystemColors.Control
        Me.SimpleFilterBar.BindingSourceAdditionalFilter = ""
        Me.SimpleFilterBar.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
        Me.SimpleFilterBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SimpleFilterBar.ExcludeColumns = CType(resources.GetObject("SimpleFilterBar.ExcludeColumns"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.FieldCaptions = CType(resources.GetObject("SimpleFilterBar.FieldCaptions"), System.Collections.Generic.Dictionary(Of String, String))
        Me.SimpleFilterBar.FilterText = ""
        Me.SimpleFilterBar.HeaderDescription = ""
        Me.SimpleFilterBar.HeaderIcon = Nothing
        Me.SimpleFilterBar.HeaderTitle = "Orte filtern"
        Me.SimpleFilterBar.Image = Nothing
        Me.SimpleFilterBar.KeyFieldName = ""
        Me.SimpleFilterBar.Location = New System.Drawing.Point(0, 0)
        Me.SimpleFilterBar.Margin = New System.Windows.Forms.Padding(4)
        Me.SimpleFilterBar.MaximumSize = New System.Drawing.Size(2000, 0)
        Me.SimpleFilterBar.MaxRows = 0
        Me.SimpleFilterBar.MinimumSize = New System.Drawing.Size(0, 95)
        Me.SimpleFilterBar.Name = "SimpleFilterBar"
        Me.SimpleFilterBar.NumericFields = CType(resources.GetObject("SimpleFilterBar.NumericFields"), System.Collections.Generic.List(Of String))
        Me.SimpleFilterBar.ReturnBindingSource = True
        Me.SimpleFilterBar.ShowFieldSelector = True
        Me.SimpleFilterBar.Size = New System.Drawing.Size(633, 98)
        Me.SimpleFilterBar.TabIndex = 3
        Me.SimpleFilterBar.WildCardModus = NORNERIO.Standard.Controls.SimpleFilterBar.eWildCardModus.VornUndHinten
        '
        'NavigationView
        '
        Me.NavigationView.AllowEditMode = False
        Bar2.Text = "bar"
        Bar1.Bars.AddRange(New Syncfusion.Windows.Forms.Tools.Navigation.Bar() {Bar2})
        Bar1.Text = "bar"
        Bar3.Text = "bar"
        Me.NavigationView.Bars.AddRange(New Syncfusion.Windows.Forms.Tools.Navigation.Bar() {Bar1, Bar3})
        Me.NavigationView.BeforeTouchSize = New System.Drawing.Size(633, 22)
        Me.NavigationView.Dock = System.Windows.Forms.DockStyle.Top
        Me.NavigationView.Location = New System.Drawing.Point(0, 0)
        Me.NavigationView.Name = "NavigationView"
        Me.NavigationView.ShowBorder = True
        Me.NavigationView.ShowRootBarText = True
        Me.NavigationView.Size = New System.Drawing.Size(633, 22)
        Me.NavigationView.TabIndex = 9
        Me.NavigationView.Text = "NavigationView"
        Me.NavigationView.ThemeName = "Vista"
        Me.NavigationView.VisualStyle = Syncfusion.Windows.Forms.Tools.Navigation.VisualStyles.Vista
        '
        'Regionen_Tree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.SplitterMain)
        Me.Name = "Regionen_Tree"
        Me.Size = New System.Drawing.Size(888, 492)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.NavigationView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' This panel is docked at the bottom of the right pane with a height of 98 and holds the
    ''' filter bar, which fills it.
    ''' </summary>
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel

#Region "Attribute"

#End Region

#Region "Contextmenüs"
    Private _LastContextMenuRowIndex, _LastContextMenuColIndex As Integer  'die müssen sein, um bei den Ereignissen nachher mitzubekommen, in welcher Zeile und Spalte die rechte Maus-Taste gedrückt wurde
    ''' <summary>
    ''' The cell text captured together with the row and column indexes when the context menu opens.
    ''' </summary>
    Private _LastContextMenuValue As String

#Region "Konstante für Contextmenüs"
    'Contextmenüs für TreeView
    Private Const cCMenu_Tree_NewGroup As Integer = 100001 'Menu parameter for the "New Group" entry
    ''' <summary>
    ''' Tree menu IDs run from 100001 to 100007, one per tree action.
    ''' </summary>
    Private Const cCMenu_Tree_Edit As Integer = 100002 'Menu parameter for the "Edit" entry
    Private Const cCMenu_Tree_Rename As Integer = 100003 'Menu parameter for the "Rename" entry
    Private Const cCMenu_Tree_Delete As Integer = 100004 'Menu parameter for the "Delete" entry
    Private Const cCMenu_Tree_ResolveGroup As Integer = 100005 'Menu parameter for the "Dissolve Group" entry
    Private Const cCMenu_Tree_NewRegion As Integer = 100006 'Menu parameter for the "New Region" entry
    Private Const cCMenu_Tree_Refresh As Integer = 100007 'Menu parameter for the "Refresh" entry

    'Contextmenüs für ListView
    Private Const cCMenu_List_CopyValue As Integer = 200001 'Menu parameter for the "Copy Value" entry
    ''' <summary>
    ''' List menu IDs start at 200001, so they can never collide with the 1000xx tree IDs.
    ''' </summary>
    Private Const cCMenu_List_NewRegion As Integer = 200002 'Menu parameter for the "New Region" entry
    Private Const cCMenu_List_Edit As Integer = 200003 'Menu parameter for the "Edit" entry
    Private Const cCMenu_List_Rename As Integer = 200004 'Menu parameter for the "Rename" entry
    Private Const cCMenu_List_Delete As Integer = 200005 'Menu parameter for the "Delete" entry
    Private Const cCMenu_List_CreateGroup As Integer = 200006 'Menu parameter for the "Create Group" entry
    Private Const cCMenu_List_Refresh As Integer = 200007 'Menu parameter for the "Refresh" entry
    Private Const cCMenu_List_EditCloud As Integer = 200008 'Menu parameter for the "Edit Cloud Synchronization" entry
    ''' <summary>
    ''' IDs 200009 to 200012 come right after the cloud synchronization entry they belong to, and
    ''' the on/off IDs 200014 and 200015 likewise follow 200013.
    ''' </summary>
    Private Const cCMenu_List_EditCloud_SyncOn As Integer = 200009 'Menu parameter for the "Activate Cloud Synchronization" entry
    Private Const cCMenu_List_EditCloud_Reset_Upload As Integer = 200010 'Menu parameter for the "Reset Cloud-Upload" entry
    Private Const cCMenu_List_EditCloud_Reset_Download As Integer = 200011 'Menu parameter for the "Reset Cloud-Download" entry
    Private Const cCMenu_List_EditCloud_SyncOff As Integer = 200012 'Menu parameter for the "Deactivate Cloud Synchronization" entry
    Private Const cCMenu_List_Offiziell As Integer = 200013 'Menu parameter for the "Official Area" entry
    Private Const cCMenu_List_OffiziellEin As Integer = 200014 'Menu parameter for the "On" entry
    Private Const cCMenu_List_OffiziellAus As Integer = 200015 'Menu parameter for the "Off" entry
#End Region

#Region " DllImportFunctions"
    ''' <summary>
    ''' Declares the ANSI SendMessageA from user32, which passes a window handle as IntPtr and
    ''' wParam and lParam as Integer, and returns the message result as an Integer.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

#End Region

#End Region

#Region "Events"
#End Region

End Class
