Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FileManager
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.GridGroupingControl = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.SimpleFilterBar = New NORNERIO.Standard.Controls.DevEx.SimpleFilterBar()
        Me.picVorschau = New DevExpress.XtraEditors.PictureEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVorschau = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picVorschau.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.GridGroupingControl)
        Me.LayoutMain.Controls.Add(Me.SimpleFilterBar)
        Me.LayoutMain.Controls.Add(Me.picVorschau)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(875, 541)
        Me.LayoutMain.TabIndex = 0
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AccessibleDescription = "Liste der Bilder und Dokumente mit Dateiname, Größe, Datum, Motiv und den Verweis" &
    "en auf Beobachtungen und Orte"
        Me.GridGroupingControl.AccessibleName = "Dateien"
        Me.GridGroupingControl.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = False
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.ColumnMinWidth = 100
        Me.GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.DropDown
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
        Me.GridGroupingControl.Location = New System.Drawing.Point(0, 0)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.Size = New System.Drawing.Size(875, 431)
        Me.GridGroupingControl.TabIndex = 0
        '
        'SimpleFilterBar
        '
        Me.SimpleFilterBar.AccessibleDescription = "Sucht in der Liste der Dateien"
        Me.SimpleFilterBar.AccessibleName = "In Liste suchen"
        Me.SimpleFilterBar.AllowChangeWildCardModus = False
        Me.SimpleFilterBar.AllowKlammern = False
        Me.SimpleFilterBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SimpleFilterBar.AutoStartSearch = True
        Me.SimpleFilterBar.BindingSourceAdditionalFilter = ""
        Me.SimpleFilterBar.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
        Me.SimpleFilterBar.FilterText = ""
        Me.SimpleFilterBar.HeaderDescription = ""
        Me.SimpleFilterBar.HeaderIcon = Nothing
        Me.SimpleFilterBar.HeaderTitle = "In Liste suchen"
        Me.SimpleFilterBar.Location = New System.Drawing.Point(0, 431)
        Me.SimpleFilterBar.Name = "SimpleFilterBar"
        Me.SimpleFilterBar.ReturnBindingSource = True
        Me.SimpleFilterBar.ShowFieldSelector = True
        Me.SimpleFilterBar.Size = New System.Drawing.Size(725, 110)
        Me.SimpleFilterBar.TabIndex = 1
        Me.SimpleFilterBar.WildCardModus = NORNERIO.Standard.Controls.DevEx.SimpleFilterBar.eWildCardModus.VornUndHinten
        '
        'picVorschau
        '
        Me.picVorschau.AccessibleDescription = "Vorschaubild der gewählten Datei; ein Warnsymbol zeigt, dass die Datei nicht meh" &
    "r vorhanden ist"
        Me.picVorschau.AccessibleName = "Vorschau"
        Me.picVorschau.Location = New System.Drawing.Point(725, 431)
        Me.picVorschau.Name = "picVorschau"
        Me.picVorschau.Properties.NullText = " "
        Me.picVorschau.Properties.ShowMenu = False
        Me.picVorschau.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.picVorschau.Size = New System.Drawing.Size(150, 110)
        Me.picVorschau.TabIndex = 2
        Me.picVorschau.TabStop = False
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGrid, Me.itemFilter, Me.itemVorschau})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}, New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize}})
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.Root.Size = New System.Drawing.Size(875, 541)
        Me.Root.TextVisible = False
        '
        'itemGrid
        '
        Me.itemGrid.Control = Me.GridGroupingControl
        Me.itemGrid.Location = New System.Drawing.Point(0, 0)
        Me.itemGrid.Name = "itemGrid"
        Me.itemGrid.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemGrid.OptionsTableLayoutItem.ColumnSpan = 2
        Me.itemGrid.OptionsTableLayoutItem.RowIndex = 0
        Me.itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemGrid.Size = New System.Drawing.Size(875, 431)
        Me.itemGrid.TextVisible = False
        '
        'itemFilter
        '
        Me.itemFilter.Control = Me.SimpleFilterBar
        Me.itemFilter.Location = New System.Drawing.Point(0, 431)
        Me.itemFilter.Name = "itemFilter"
        Me.itemFilter.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemFilter.OptionsTableLayoutItem.RowIndex = 1
        Me.itemFilter.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemFilter.Size = New System.Drawing.Size(725, 110)
        Me.itemFilter.TextVisible = False
        '
        'itemVorschau
        '
        Me.itemVorschau.Control = Me.picVorschau
        Me.itemVorschau.Location = New System.Drawing.Point(725, 431)
        Me.itemVorschau.Name = "itemVorschau"
        Me.itemVorschau.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemVorschau.OptionsTableLayoutItem.RowIndex = 1
        Me.itemVorschau.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 0, 0, 0)
        Me.itemVorschau.Size = New System.Drawing.Size(150, 110)
        Me.itemVorschau.TextVisible = False
        '
        'FileManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoLayoutZeilen = False
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "FileManager"
        Me.Size = New System.Drawing.Size(875, 541)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.GridGroupingControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picVorschau.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVorschau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents GridGroupingControl As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents SimpleFilterBar As NORNERIO.Standard.Controls.DevEx.SimpleFilterBar
    Friend WithEvents picVorschau As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVorschau As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
