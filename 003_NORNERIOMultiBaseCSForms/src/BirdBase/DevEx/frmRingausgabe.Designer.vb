Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmRingausgabe
  Inherits DevExpress.XtraBars.Ribbon.RibbonForm

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()>
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components?.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
    SplitterMain = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
    LayoutZentrale = New DevExpress.XtraLayout.LayoutControl()
    txtBeringer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
    txtRingserie = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
    txtDatum = New DevExpress.XtraEditors.DateEdit()
    GridGroupingZentrale = New NORNERIO.Standard.Controls.DevEx.GridEx()
    SimpleFilterBarZentrale = New NORNERIO.Standard.Controls.DevEx.SimpleFilterBar()
    LayoutBeringer = New DevExpress.XtraLayout.LayoutControl()
    PropertyGridBeringer = New NORNERIO.Standard.Controls.DevEx.PropertyGrid()
    GridGroupingBeringer = New NORNERIO.Standard.Controls.DevEx.GridEx()
    SimpleFilterBarBeringer = New NORNERIO.Standard.Controls.DevEx.SimpleFilterBar()
    FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
    RootZentrale = New DevExpress.XtraLayout.LayoutControlGroup()
    itemBeringer = New DevExpress.XtraLayout.LayoutControlItem()
    itemRingserie = New DevExpress.XtraLayout.LayoutControlItem()
    itemDatum = New DevExpress.XtraLayout.LayoutControlItem()
    spaceKopfZentrale = New DevExpress.XtraLayout.EmptySpaceItem()
    itemGridZentrale = New DevExpress.XtraLayout.LayoutControlItem()
    itemFilterZentrale = New DevExpress.XtraLayout.LayoutControlItem()
    RootBeringer = New DevExpress.XtraLayout.LayoutControlGroup()
    itemPropertyGrid = New DevExpress.XtraLayout.LayoutControlItem()
    itemGridBeringer = New DevExpress.XtraLayout.LayoutControlItem()
    itemFilterBeringer = New DevExpress.XtraLayout.LayoutControlItem()
    CType(RibbonControl, ComponentModel.ISupportInitialize).BeginInit()
    CType(SplitterMain, ComponentModel.ISupportInitialize).BeginInit()
    SplitterMain.SuspendLayout()
    CType(LayoutZentrale, ComponentModel.ISupportInitialize).BeginInit()
    LayoutZentrale.SuspendLayout()
    CType(txtDatum.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).BeginInit()
    CType(txtDatum.Properties, ComponentModel.ISupportInitialize).BeginInit()
    CType(LayoutBeringer, ComponentModel.ISupportInitialize).BeginInit()
    LayoutBeringer.SuspendLayout()
    CType(RootZentrale, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemBeringer, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemRingserie, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemDatum, ComponentModel.ISupportInitialize).BeginInit()
    CType(spaceKopfZentrale, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemGridZentrale, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemFilterZentrale, ComponentModel.ISupportInitialize).BeginInit()
    CType(RootBeringer, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemPropertyGrid, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemGridBeringer, ComponentModel.ISupportInitialize).BeginInit()
    CType(itemFilterBeringer, ComponentModel.ISupportInitialize).BeginInit()
    SuspendLayout()
    ' 
    ' RibbonControl
    ' 
    RibbonControl.AllowMinimizeRibbon = False
    RibbonControl.ExpandCollapseItem.Id = 0
    RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {RibbonControl.ExpandCollapseItem})
    RibbonControl.Location = New Point(0, 0)
    RibbonControl.MaxItemId = 1
    RibbonControl.Name = "RibbonControl"
    RibbonControl.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.False
    RibbonControl.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.False
    RibbonControl.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.False
    RibbonControl.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.ShowOnMultiplePages
    RibbonControl.ShowToolbarCustomizeItem = False
    RibbonControl.Size = New Size(970, 143)
    RibbonControl.Toolbar.ShowCustomizeItem = False
    ' 
    ' SplitterMain
    ' 
    SplitterMain.Dock = DockStyle.Fill
    SplitterMain.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.None
    SplitterMain.Horizontal = True
    SplitterMain.Location = New Point(0, 143)
    SplitterMain.Name = "SplitterMain"
    SplitterMain.Panel1.Controls.Add(LayoutZentrale)
    SplitterMain.Panel1.Padding = New Padding(8, 8, 4, 8)
    SplitterMain.Panel1.Text = "Panel1"
    SplitterMain.Panel2.Controls.Add(LayoutBeringer)
    SplitterMain.Panel2.Padding = New Padding(4, 8, 8, 8)
    SplitterMain.Panel2.Text = "Panel2"
    SplitterMain.Size = New Size(970, 419)
    SplitterMain.SplitterPosition = 485
    SplitterMain.TabIndex = 0
    ' 
    ' LayoutZentrale
    ' 
    LayoutZentrale.Controls.Add(txtBeringer)
    LayoutZentrale.Controls.Add(txtRingserie)
    LayoutZentrale.Controls.Add(txtDatum)
    LayoutZentrale.Controls.Add(GridGroupingZentrale)
    LayoutZentrale.Controls.Add(SimpleFilterBarZentrale)
    LayoutZentrale.Dock = DockStyle.Fill
    LayoutZentrale.Location = New Point(0, 0)
    LayoutZentrale.Name = "LayoutZentrale"
    LayoutZentrale.Root = RootZentrale
    LayoutZentrale.Size = New Size(482, 419)
    LayoutZentrale.TabIndex = 0
    LayoutZentrale.Text = "LayoutZentrale"
    ' 
    ' txtBeringer
    ' 
    txtBeringer.AccessibleDescription = "Beringer, dem die Ringe zugeordnet sind."
    txtBeringer.AccessibleName = "Beringer"
    txtBeringer.Location = New Point(140, 32)
    txtBeringer.Name = "txtBeringer"
    txtBeringer.Size = New Size(330, 22)
    txtBeringer.TabIndex = 0
    txtBeringer.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Suche
    ' 
    ' txtRingserie
    ' 
    txtRingserie.AccessibleDescription = "Ringserie, aus der Ringe ausgegeben werden."
    txtRingserie.AccessibleName = "Ringserie"
    txtRingserie.Location = New Point(140, 58)
    txtRingserie.Name = "txtRingserie"
    txtRingserie.Size = New Size(330, 22)
    txtRingserie.TabIndex = 1
    txtRingserie.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Suche
    ' 
    ' txtDatum
    ' 
    txtDatum.AccessibleDescription = "Datum, an dem die Ringe ausgegeben werden."
    txtDatum.AccessibleName = "Ausgabedatum"
    txtDatum.EditValue = Nothing
    txtDatum.Location = New Point(140, 84)
    txtDatum.Name = "txtDatum"
    txtDatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    txtDatum.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
    txtDatum.Size = New Size(330, 22)
    txtDatum.TabIndex = 2
    ' 
    ' GridGroupingZentrale
    ' 
    GridGroupingZentrale.AccessibleDescription = "Ringe, die in der Zentrale verfuegbar sind."
    GridGroupingZentrale.AccessibleName = "Ringbestand der Zentrale"
    GridGroupingZentrale.Location = New Point(12, 110)
    GridGroupingZentrale.Name = "GridGroupingZentrale"
    GridGroupingZentrale.Size = New Size(458, 187)
    GridGroupingZentrale.TabIndex = 3
    ' 
    ' SimpleFilterBarZentrale
    ' 
    SimpleFilterBarZentrale.AccessibleDescription = "Filter fuer den Ringbestand der Zentrale."
    SimpleFilterBarZentrale.AccessibleName = "Filter Zentrale"
    SimpleFilterBarZentrale.AutoInhaltshoehe = True
    SimpleFilterBarZentrale.Location = New Point(12, 301)
    SimpleFilterBarZentrale.Name = "SimpleFilterBarZentrale"
    SimpleFilterBarZentrale.Size = New Size(458, 106)
    SimpleFilterBarZentrale.TabIndex = 4
    ' 
    ' LayoutBeringer
    ' 
    LayoutBeringer.Controls.Add(PropertyGridBeringer)
    LayoutBeringer.Controls.Add(GridGroupingBeringer)
    LayoutBeringer.Controls.Add(SimpleFilterBarBeringer)
    LayoutBeringer.Dock = DockStyle.Fill
    LayoutBeringer.Location = New Point(0, 0)
    LayoutBeringer.Name = "LayoutBeringer"
    LayoutBeringer.Root = RootBeringer
    LayoutBeringer.Size = New Size(483, 419)
    LayoutBeringer.TabIndex = 0
    LayoutBeringer.Text = "LayoutBeringer"
    ' 
    ' PropertyGridBeringer
    ' 
    PropertyGridBeringer.AccessibleDescription = "Angaben zum ausgewaehlten Beringer."
    PropertyGridBeringer.AccessibleName = "Angaben zum Beringer"
    PropertyGridBeringer.Location = New Point(12, 32)
    PropertyGridBeringer.Name = "PropertyGridBeringer"
    PropertyGridBeringer.Size = New Size(459, 88)
    PropertyGridBeringer.TabIndex = 0
    ' 
    ' GridGroupingBeringer
    ' 
    GridGroupingBeringer.AccessibleDescription = "Ringe, die dem Beringer zugeordnet sind."
    GridGroupingBeringer.AccessibleName = "Ringbestand des Beringers"
    GridGroupingBeringer.Location = New Point(12, 124)
    GridGroupingBeringer.Name = "GridGroupingBeringer"
    GridGroupingBeringer.Size = New Size(459, 173)
    GridGroupingBeringer.TabIndex = 1
    ' 
    ' SimpleFilterBarBeringer
    ' 
    SimpleFilterBarBeringer.AccessibleDescription = "Filter fuer den Ringbestand des Beringers."
    SimpleFilterBarBeringer.AccessibleName = "Filter Beringer"
    SimpleFilterBarBeringer.AutoInhaltshoehe = True
    SimpleFilterBarBeringer.Location = New Point(12, 301)
    SimpleFilterBarBeringer.Name = "SimpleFilterBarBeringer"
    SimpleFilterBarBeringer.Size = New Size(459, 106)
    SimpleFilterBarBeringer.TabIndex = 2
    ' 
    ' FormFooter
    ' 
    FormFooter.ApplyButtonVisible = False
    FormFooter.CancelButtonText = "&Schließen"
    FormFooter.CancelButtonVisible = True
    FormFooter.Dock = DockStyle.Bottom
    FormFooter.Location = New Point(0, 562)
    FormFooter.Name = "FormFooter"
    FormFooter.OKButtonVisible = False
    FormFooter.Size = New Size(970, 45)
    FormFooter.TabIndex = 1
    ' 
    ' RootZentrale
    ' 
    RootZentrale.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
    RootZentrale.GroupStyle = DevExpress.Utils.GroupStyle.Title
    RootZentrale.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBeringer, itemRingserie, itemDatum, spaceKopfZentrale, itemGridZentrale, itemFilterZentrale})
    RootZentrale.Name = "RootZentrale"
    RootZentrale.Size = New Size(482, 419)
    RootZentrale.Text = "Ringbestand Zentrale"
    ' 
    ' itemBeringer
    ' 
    itemBeringer.Control = txtBeringer
    itemBeringer.Location = New Point(0, 0)
    itemBeringer.Name = "itemBeringer"
    itemBeringer.Size = New Size(462, 26)
    itemBeringer.Text = "&Beringer"
    ' 
    ' itemRingserie
    ' 
    itemRingserie.Control = txtRingserie
    itemRingserie.Location = New Point(0, 26)
    itemRingserie.Name = "itemRingserie"
    itemRingserie.Size = New Size(462, 26)
    itemRingserie.Text = "&Ringserie"
    ' 
    ' itemDatum
    ' 
    itemDatum.Control = txtDatum
    itemDatum.Location = New Point(0, 52)
    itemDatum.Name = "itemDatum"
    itemDatum.Size = New Size(462, 26)
    itemDatum.Text = "&Ausgabedatum"
    ' 
    ' spaceKopfZentrale
    ' 
    spaceKopfZentrale.AllowHotTrack = False
    spaceKopfZentrale.Location = New Point(0, 78)
    spaceKopfZentrale.Name = "spaceKopfZentrale"
    spaceKopfZentrale.Size = New Size(462, 6)
    ' 
    ' itemGridZentrale
    ' 
    itemGridZentrale.Control = GridGroupingZentrale
    itemGridZentrale.Location = New Point(0, 84)
    itemGridZentrale.Name = "itemGridZentrale"
    itemGridZentrale.Size = New Size(462, 191)
    itemGridZentrale.TextVisible = False
    ' 
    ' itemFilterZentrale
    ' 
    itemFilterZentrale.Control = SimpleFilterBarZentrale
    itemFilterZentrale.Location = New Point(0, 269)
    itemFilterZentrale.Name = "itemFilterZentrale"
    itemFilterZentrale.Size = New Size(462, 110)
    itemFilterZentrale.TextVisible = False
    ' 
    ' RootBeringer
    ' 
    RootBeringer.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
    RootBeringer.GroupStyle = DevExpress.Utils.GroupStyle.Title
    RootBeringer.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemPropertyGrid, itemGridBeringer, itemFilterBeringer})
    RootBeringer.Name = "RootBeringer"
    RootBeringer.Size = New Size(483, 419)
    RootBeringer.Text = "Ringbestand Beringer"
    ' 
    ' itemPropertyGrid
    ' 
    itemPropertyGrid.Control = PropertyGridBeringer
    itemPropertyGrid.Location = New Point(0, 0)
    itemPropertyGrid.Name = "itemPropertyGrid"
    itemPropertyGrid.Size = New Size(463, 78)
    itemPropertyGrid.TextVisible = False
    ' 
    ' itemGridBeringer
    ' 
    itemGridBeringer.Control = GridGroupingBeringer
    itemGridBeringer.Location = New Point(0, 78)
    itemGridBeringer.Name = "itemGridBeringer"
    itemGridBeringer.Size = New Size(463, 191)
    itemGridBeringer.TextVisible = False
    ' 
    ' itemFilterBeringer
    ' 
    itemFilterBeringer.Control = SimpleFilterBarBeringer
    itemFilterBeringer.Location = New Point(0, 269)
    itemFilterBeringer.Name = "itemFilterBeringer"
    itemFilterBeringer.Size = New Size(463, 110)
    itemFilterBeringer.TextVisible = False
    ' 
    ' frmRingausgabe
    ' 
    AutoScaleDimensions = New SizeF(7F, 15F)
    AutoScaleMode = AutoScaleMode.Font
    ClientSize = New Size(970, 607)
    Controls.Add(SplitterMain)
    Controls.Add(FormFooter)
    Controls.Add(RibbonControl)
    IconOptions.ShowIcon = False
    Name = "frmRingausgabe"
    Ribbon = RibbonControl
    StartPosition = FormStartPosition.CenterParent
    Text = "Ringausgabe bearbeiten"
    CType(itemFilterBeringer, ComponentModel.ISupportInitialize).EndInit()
    CType(itemGridBeringer, ComponentModel.ISupportInitialize).EndInit()
    CType(itemPropertyGrid, ComponentModel.ISupportInitialize).EndInit()
    CType(RootBeringer, ComponentModel.ISupportInitialize).EndInit()
    CType(itemFilterZentrale, ComponentModel.ISupportInitialize).EndInit()
    CType(itemGridZentrale, ComponentModel.ISupportInitialize).EndInit()
    CType(spaceKopfZentrale, ComponentModel.ISupportInitialize).EndInit()
    CType(itemDatum, ComponentModel.ISupportInitialize).EndInit()
    CType(itemRingserie, ComponentModel.ISupportInitialize).EndInit()
    CType(itemBeringer, ComponentModel.ISupportInitialize).EndInit()
    CType(RootZentrale, ComponentModel.ISupportInitialize).EndInit()
    LayoutBeringer.ResumeLayout(False)
    CType(LayoutBeringer, ComponentModel.ISupportInitialize).EndInit()
    CType(txtDatum.Properties, ComponentModel.ISupportInitialize).EndInit()
    CType(txtDatum.Properties.CalendarTimeProperties, ComponentModel.ISupportInitialize).EndInit()
    LayoutZentrale.ResumeLayout(False)
    CType(LayoutZentrale, ComponentModel.ISupportInitialize).EndInit()
    SplitterMain.ResumeLayout(False)
    CType(SplitterMain, ComponentModel.ISupportInitialize).EndInit()
    CType(RibbonControl, ComponentModel.ISupportInitialize).EndInit()
    ResumeLayout(False)
    PerformLayout()
  End Sub

  Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
  Friend WithEvents SplitterMain As Standard.Controls.DevEx.SplitterEx
  Friend WithEvents LayoutZentrale As DevExpress.XtraLayout.LayoutControl
  Friend WithEvents txtBeringer As Standard.Controls.DevEx.FilterTextBox
  Friend WithEvents txtRingserie As Standard.Controls.DevEx.FilterTextBox
  Friend WithEvents txtDatum As DevExpress.XtraEditors.DateEdit
  Friend WithEvents GridGroupingZentrale As Standard.Controls.DevEx.GridEx
  Friend WithEvents SimpleFilterBarZentrale As Standard.Controls.DevEx.SimpleFilterBar
  Friend WithEvents LayoutBeringer As DevExpress.XtraLayout.LayoutControl
  Friend WithEvents PropertyGridBeringer As Standard.Controls.DevEx.PropertyGrid
  Friend WithEvents GridGroupingBeringer As Standard.Controls.DevEx.GridEx
  Friend WithEvents SimpleFilterBarBeringer As Standard.Controls.DevEx.SimpleFilterBar
  Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
  Friend WithEvents RootZentrale As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents itemBeringer As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemRingserie As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemDatum As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents spaceKopfZentrale As DevExpress.XtraLayout.EmptySpaceItem
  Friend WithEvents itemGridZentrale As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemFilterZentrale As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents RootBeringer As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents itemPropertyGrid As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemGridBeringer As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemFilterBeringer As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
