Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQueryBuilder
   Inherits DevExpress.XtraBars.Ribbon.RibbonForm

   'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.PanelInhalt = New DevExpress.XtraEditors.RoundedSkinPanel()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.SplitterMain = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.GridGroupingEx = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.txtSQL = New DevExpress.XtraEditors.MemoEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSplitter = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelInhalt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelInhalt.SuspendLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel1.SuspendLayout()
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.Panel2.SuspendLayout()
        Me.SplitterMain.SuspendLayout()
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSQL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSplitter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.AllowMinimizeRibbon = False
        '
        '
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl.ExpandCollapseItem})
        Me.RibbonControl.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl.MaxItemId = 1
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.ShowApplicationButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.[False]
        Me.RibbonControl.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.Show
        Me.RibbonControl.ShowToolbarCustomizeItem = False
        Me.RibbonControl.Size = New System.Drawing.Size(773, 32)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Übernehmen des Filters und zum Ab" & _
    "brechen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.CausesValidation = False
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.ExtraButtonEnabled = True
        Me.FormFooter.ExtraButtonText = ""
        Me.FormFooter.ExtraButtonVisible = False
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 551)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 40)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(762, 40)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(773, 40)
        Me.FormFooter.TabIndex = 1
        '
        'PanelInhalt
        '
        Me.PanelInhalt.AllowResize = DevExpress.Utils.DefaultBoolean.[False]
        Me.PanelInhalt.Controls.Add(Me.LayoutMain)
        Me.PanelInhalt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelInhalt.Location = New System.Drawing.Point(0, 32)
        Me.PanelInhalt.Name = "PanelInhalt"
        Me.PanelInhalt.Size = New System.Drawing.Size(773, 519)
        Me.PanelInhalt.TabIndex = 0
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.SplitterMain)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.OptionsView.RoundedPanelIntegrationMode = DevExpress.XtraLayout.RoundedPanelIntegrationMode.[Default]
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(773, 519)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'SplitterMain
        '
        Me.SplitterMain.AccessibleDescription = "Teilt den Bereich in die Liste der Filterkriterien oben und die SQL-Syntax unten" & _
    "."
        Me.SplitterMain.AccessibleName = "Teiler"
        Me.SplitterMain.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        Me.SplitterMain.Horizontal = False
        Me.SplitterMain.Linienfarbe = System.Drawing.Color.Empty
        Me.SplitterMain.Location = New System.Drawing.Point(11, 33)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.GridGroupingEx)
        Me.SplitterMain.Panel1.Text = "Panel1"
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.txtSQL)
        Me.SplitterMain.Panel2.Text = "Panel2"
        Me.SplitterMain.Size = New System.Drawing.Size(751, 475)
        Me.SplitterMain.SplitterPosition = 150
        Me.SplitterMain.TabIndex = 0
        '
        'GridGroupingEx
        '
        Me.GridGroupingEx.AccessibleDescription = "Zeigt die Filterkriterien des Filters mit Feld, Vergleich und Suchwert."
        Me.GridGroupingEx.AccessibleName = "Filterkriterien"
        Me.GridGroupingEx.AktuelleZeile = -1
        Me.GridGroupingEx.AllowDropDBFFiles = False
        Me.GridGroupingEx.AllowUserEditColumnPositions = True
        Me.GridGroupingEx.AllowUserFilterColumns = True
        Me.GridGroupingEx.AllowUserResizeColumns = True
        Me.GridGroupingEx.AllowUserResizeRows = True
        Me.GridGroupingEx.AlternatingRowColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.GridGroupingEx.AppTitle = ""
        Me.GridGroupingEx.BildlaufSenkrecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.BeiBedarf
        Me.GridGroupingEx.BildlaufWaagerecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.BeiBedarf
        Me.GridGroupingEx.BreiteAusfuellen = NORNERIO.Standard.Controls.DevEx.GridEx.eBreiteAusfuellen.Nie
        Me.GridGroupingEx.ColumnMinWidth = 80
        Me.GridGroupingEx.ContextMenuDev = Nothing
        Me.GridGroupingEx.DataSource = Nothing
        Me.GridGroupingEx.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroupingEx.EingefroreneSpalten = 0
        Me.GridGroupingEx.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.WennSichtbar
        Me.GridGroupingEx.FilterfussSichtbar = True
        Me.GridGroupingEx.FilterZeile = ""
        Me.GridGroupingEx.GruppenkopfBeschriftung = ""
        Me.GridGroupingEx.HeaderTextColor = System.Drawing.Color.Black
        Me.GridGroupingEx.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingEx.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingEx.IsCanEditCell = False
        Me.GridGroupingEx.IsReadOnly = False
        Me.GridGroupingEx.IsSetColumnsCaptions = True
        Me.GridGroupingEx.IsSetColumnsPosition = True
        Me.GridGroupingEx.IsSetColumnsWidth = True
        Me.GridGroupingEx.IsSetVisibleColumns = True
        Me.GridGroupingEx.IsShowFilterBar = False
        Me.GridGroupingEx.IsToolTipVisible = True
        Me.GridGroupingEx.IsUseAlternatingRowColor = True
        Me.GridGroupingEx.IsUseAutoColumnWidths = False
        Me.GridGroupingEx.IsUseGridLines = False
        Me.GridGroupingEx.IsUseInternColumnRemove = False
        Me.GridGroupingEx.IsUseInternColumnSelection = False
        Me.GridGroupingEx.ListItemFont = NORNERIO.Standard.Controls.DevEx.GridEx.eListItemFont.Calibri
        Me.GridGroupingEx.ListItemSize = NORNERIO.Standard.Controls.DevEx.GridEx.eListItemSize.Small
        Me.GridGroupingEx.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingEx.MaxRowsFilterBar = 50000
        Me.GridGroupingEx.MultiSelect = True
        Me.GridGroupingEx.Name = "GridGroupingEx"
        Me.GridGroupingEx.RahmenSichtbar = True
        Me.GridGroupingEx.RegistryName = ""
        Me.GridGroupingEx.RegistryType = ""
        Me.GridGroupingEx.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GridGroupingEx.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.GridGroupingEx.SelectionTextColor = System.Drawing.Color.Black
        Me.GridGroupingEx.ShowColumnHeaders = True
        Me.GridGroupingEx.ShowGroupDropArea = False
        Me.GridGroupingEx.ShowRowHeaders = True
        Me.GridGroupingEx.Size = New System.Drawing.Size(751, 313)
        Me.GridGroupingEx.SortierenErlaubt = True
        Me.GridGroupingEx.TabIndex = 0
        Me.GridGroupingEx.TextColor = System.Drawing.Color.Black
        Me.GridGroupingEx.TopRowIndex = 0
        '
        'txtSQL
        '
        Me.txtSQL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSQL.Location = New System.Drawing.Point(0, 0)
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.Properties.AccessibleDescription = "Zeigt die aus den Filterkriterien erzeugte SQL-Syntax; nur lesbar."
        Me.txtSQL.Properties.AccessibleName = "SQL-Syntax"
        Me.txtSQL.Properties.ReadOnly = True
        Me.txtSQL.Size = New System.Drawing.Size(751, 150)
        Me.txtSQL.TabIndex = 1
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSplitter})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(773, 519)
        Me.Root.Text = "Filter erstellen"
        '
        'itemSplitter
        '
        Me.itemSplitter.Control = Me.SplitterMain
        Me.itemSplitter.Location = New System.Drawing.Point(0, 0)
        Me.itemSplitter.Name = "itemSplitter"
        Me.itemSplitter.Size = New System.Drawing.Size(755, 479)
        Me.itemSplitter.TextVisible = False
        '
        'frmQueryBuilder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(773, 591)
        Me.Controls.Add(Me.PanelInhalt)
        Me.Controls.Add(Me.FormFooter)
        Me.Controls.Add(Me.RibbonControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmQueryBuilder"
        Me.Ribbon = Me.RibbonControl
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filter-Assistent"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelInhalt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelInhalt.ResumeLayout(False)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.SplitterMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel1.ResumeLayout(False)
        CType(Me.SplitterMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.Panel2.ResumeLayout(False)
        CType(Me.SplitterMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSQL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSplitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

        Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
        Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
        Friend WithEvents PanelInhalt As DevExpress.XtraEditors.RoundedSkinPanel
        Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
        Friend WithEvents SplitterMain As NORNERIO.Standard.Controls.DevEx.SplitterEx
        Friend WithEvents GridGroupingEx As NORNERIO.Standard.Controls.DevEx.GridEx
        Friend WithEvents txtSQL As DevExpress.XtraEditors.MemoEdit
        Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
        Friend WithEvents itemSplitter As DevExpress.XtraLayout.LayoutControlItem
    End Class
End Namespace
