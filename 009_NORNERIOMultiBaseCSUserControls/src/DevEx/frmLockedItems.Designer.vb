Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLockedItems
  Inherits NORNERIO.Standard.Controls.DevEx.frmBase

  'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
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
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
    Me.cboEntity = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
    Me.GridGroupingControl = New NORNERIO.Standard.Controls.DevEx.GridEx()
    Me.SimpleFilterBar = New NORNERIO.Standard.Controls.DevEx.SimpleFilterBar()
    Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemEntity = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemFilter = New DevExpress.XtraLayout.LayoutControlItem()
    Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.LayoutMain.SuspendLayout()
    CType(Me.cboEntity, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemEntity, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'LayoutMain
    '
    Me.LayoutMain.Controls.Add(Me.cboEntity)
    Me.LayoutMain.Controls.Add(Me.GridGroupingControl)
    Me.LayoutMain.Controls.Add(Me.SimpleFilterBar)
    Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
    Me.LayoutMain.Name = "LayoutMain"
    Me.LayoutMain.Root = Me.Root
    Me.LayoutMain.Size = New System.Drawing.Size(727, 491)
    Me.LayoutMain.TabIndex = 0
    '
    'cboEntity
    '
    Me.cboEntity.AccessibleDescription = "Wählt die Tabelle, deren geschützte Elemente aufgelistet werden: Beobachter, Beob" &
    "achtungen, Herkunft oder Orte und Gebiete"
    Me.cboEntity.AccessibleName = "Tabelle"
    Me.cboEntity.Location = New System.Drawing.Point(96, 32)
    Me.cboEntity.Name = "cboEntity"
    Me.cboEntity.Size = New System.Drawing.Size(619, 22)
    Me.cboEntity.TabIndex = 0
    '
    'GridGroupingControl
    '
    Me.GridGroupingControl.AccessibleDescription = "Geschützte Elemente der gewählten Tabelle; über das Kontextmenü wird der Schutz au" &
    "fgehoben oder wieder gesetzt"
    Me.GridGroupingControl.AccessibleName = "Geschützte Elemente"
    Me.GridGroupingControl.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
    Me.GridGroupingControl.AllowUserEditColumnPositions = True
    Me.GridGroupingControl.AllowUserResizeColumns = True
    Me.GridGroupingControl.AllowUserResizeRows = False
    Me.GridGroupingControl.AppTitle = ""
    Me.GridGroupingControl.ColumnMinWidth = 100
    Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.Simple
    Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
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
    Me.GridGroupingControl.Location = New System.Drawing.Point(12, 58)
    Me.GridGroupingControl.MaxRowsFilterBar = 50000
    Me.GridGroupingControl.MultiSelect = True
    Me.GridGroupingControl.Name = "GridGroupingControl"
    Me.GridGroupingControl.RegistryName = ""
    Me.GridGroupingControl.RegistryType = ""
    Me.GridGroupingControl.Size = New System.Drawing.Size(703, 311)
    Me.GridGroupingControl.TabIndex = 1
    '
    'SimpleFilterBar
    '
    Me.SimpleFilterBar.AccessibleDescription = "Sucht in den geschützten Elementen"
    Me.SimpleFilterBar.AccessibleName = "Suchen"
    Me.SimpleFilterBar.AllowChangeWildCardModus = False
    Me.SimpleFilterBar.AllowKlammern = False
    Me.SimpleFilterBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.SimpleFilterBar.AutoStartSearch = True
    Me.SimpleFilterBar.BindingSourceAdditionalFilter = ""
    Me.SimpleFilterBar.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eUnbekannt
    Me.SimpleFilterBar.FilterText = ""
    Me.SimpleFilterBar.HeaderDescription = " "
    Me.SimpleFilterBar.HeaderIcon = Nothing
    Me.SimpleFilterBar.HeaderTitle = "Suchen"
    Me.SimpleFilterBar.Location = New System.Drawing.Point(12, 369)
    Me.SimpleFilterBar.Name = "SimpleFilterBar"
    Me.SimpleFilterBar.ReturnBindingSource = True
    Me.SimpleFilterBar.ShowFieldSelector = True
    Me.SimpleFilterBar.Size = New System.Drawing.Size(703, 110)
    Me.SimpleFilterBar.TabIndex = 2
    Me.SimpleFilterBar.WildCardModus = NORNERIO.Standard.Controls.DevEx.SimpleFilterBar.eWildCardModus.Hinten
    '
    'Root
    '
    Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
    Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
    Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemEntity, Me.itemGrid, Me.itemFilter})
    Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
    Me.Root.Name = "Root"
    Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
    Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
    Me.Root.Size = New System.Drawing.Size(727, 491)
    Me.Root.Text = "Geschützte Elemente: Schutz per Rechtsklick aufheben"
    Me.Root.TextVisible = True
    '
    'itemEntity
    '
    Me.itemEntity.Control = Me.cboEntity
    Me.itemEntity.Location = New System.Drawing.Point(0, 0)
    Me.itemEntity.Name = "itemEntity"
    Me.itemEntity.OptionsTableLayoutItem.ColumnIndex = 0
    Me.itemEntity.OptionsTableLayoutItem.RowIndex = 0
    Me.itemEntity.Size = New System.Drawing.Size(707, 26)
    Me.itemEntity.Text = "&Tabelle"
    '
    'itemGrid
    '
    Me.itemGrid.Control = Me.GridGroupingControl
    Me.itemGrid.Location = New System.Drawing.Point(0, 26)
    Me.itemGrid.Name = "itemGrid"
    Me.itemGrid.OptionsTableLayoutItem.ColumnIndex = 0
    Me.itemGrid.OptionsTableLayoutItem.RowIndex = 1
    Me.itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
    Me.itemGrid.Size = New System.Drawing.Size(707, 311)
    Me.itemGrid.TextVisible = False
    '
    'itemFilter
    '
    Me.itemFilter.Control = Me.SimpleFilterBar
    Me.itemFilter.Location = New System.Drawing.Point(0, 337)
    Me.itemFilter.Name = "itemFilter"
    Me.itemFilter.OptionsTableLayoutItem.ColumnIndex = 0
    Me.itemFilter.OptionsTableLayoutItem.RowIndex = 2
    Me.itemFilter.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
    Me.itemFilter.Size = New System.Drawing.Size(707, 110)
    Me.itemFilter.TextVisible = False
    '
    'FormFooter
    '
    Me.FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen der Änderungen am Änderungsschutz oder zum Abbreche" &
    "n"
    Me.FormFooter.AccessibleName = "Fußleiste"
    Me.FormFooter.ApplyButtonEnabled = True
    Me.FormFooter.ApplyButtonText = "&Übernehmen"
    Me.FormFooter.ApplyButtonVisible = False
    Me.FormFooter.CancelButtonEnabled = True
    Me.FormFooter.CancelButtonText = "&Abbrechen"
    Me.FormFooter.CancelButtonVisible = True
    Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.FormFooter.HelpButtonEnabled = True
    Me.FormFooter.HelpButtonText = "&Hilfe"
    Me.FormFooter.HelpButtonVisible = False
    Me.FormFooter.LabelText = ""
    Me.FormFooter.LabelVisible = False
    Me.FormFooter.Location = New System.Drawing.Point(0, 491)
    Me.FormFooter.Name = "FormFooter"
    Me.FormFooter.OKButtonEnabled = True
    Me.FormFooter.OKButtonText = "&Übernehmen"
    Me.FormFooter.OKButtonVisible = True
    Me.FormFooter.ProgressMaximum = 100
    Me.FormFooter.ProgressMinimum = 0
    Me.FormFooter.ProgressStep = 10
    Me.FormFooter.ProgressValue = 0
    Me.FormFooter.ProgressVisible = False
    Me.FormFooter.Size = New System.Drawing.Size(727, 38)
    Me.FormFooter.TabIndex = 1
    '
    'frmLockedItems
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoAcceptButton = False
    Me.ClientSize = New System.Drawing.Size(960, 529)
    Me.Controls.Add(Me.LayoutMain)
    Me.Controls.Add(Me.FormFooter)
    Me.IconOptions.ShowIcon = False
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmLockedItems"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Import geschützter Elemente"
    CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.LayoutMain.ResumeLayout(False)
    CType(Me.cboEntity, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemEntity, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
  Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents cboEntity As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
  Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.DevEx.GridEx
  Friend WithEvents SimpleFilterBar As NORNERIO.Standard.Controls.DevEx.SimpleFilterBar
  Friend WithEvents itemEntity As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemFilter As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
