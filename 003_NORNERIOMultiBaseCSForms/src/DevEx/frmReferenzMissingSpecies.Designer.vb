Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReferenzMissingSpecies
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.GridGroupingEx = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.SimpleFilterBar = New NORNERIO.Standard.Controls.DevEx.SimpleFilterBar()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblTreffer = New DevExpress.XtraEditors.LabelControl()
        Me.itemTreffer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTreffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.GridGroupingEx)
        Me.LayoutMain.Controls.Add(Me.lblTreffer)
        Me.LayoutMain.Controls.Add(Me.SimpleFilterBar)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(901, 484)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'GridGroupingEx
        '
        Me.GridGroupingEx.AccessibleDescription = "Unbearbeitete Artmeldungen; ein Doppelklick oder die Kopfschaltfläche öffnet die " &
    "Meldung zum Abschließen."
        Me.GridGroupingEx.AccessibleName = "Artmeldungen"
        Me.GridGroupingEx.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.GridGroupingEx.AllowDropDBFFiles = False
        Me.GridGroupingEx.AllowUserEditColumnPositions = True
        Me.GridGroupingEx.AllowUserResizeColumns = True
        Me.GridGroupingEx.AllowUserResizeRows = False
        Me.GridGroupingEx.AppTitle = ""
        Me.GridGroupingEx.ColumnMinWidth = 100
        Me.GridGroupingEx.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.FilterCreator_and_View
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
        Me.GridGroupingEx.IsShowFilterBar = True
        Me.GridGroupingEx.IsToolTipVisible = True
        Me.GridGroupingEx.IsUseAlternatingRowColor = True
        Me.GridGroupingEx.IsUseAutoColumnWidths = False
        Me.GridGroupingEx.IsUseGridLines = False
        Me.GridGroupingEx.IsUseInternColumnRemove = False
        Me.GridGroupingEx.IsUseInternColumnSelection = False
        Me.GridGroupingEx.Location = New System.Drawing.Point(10, 42)
        Me.GridGroupingEx.MaxRowsFilterBar = 50000
        Me.GridGroupingEx.MultiSelect = True
        Me.GridGroupingEx.Name = "GridGroupingEx"
        Me.GridGroupingEx.RegistryName = ""
        Me.GridGroupingEx.RegistryType = ""
        Me.GridGroupingEx.Size = New System.Drawing.Size(865, 320)
        Me.GridGroupingEx.TabIndex = 0
        '
        'SimpleFilterBar
        '
        Me.SimpleFilterBar.AccessibleDescription = "Filtert die Artmeldungen nach dem eingegebenen Text."
        Me.SimpleFilterBar.AccessibleName = "Einträge filtern"
        Me.SimpleFilterBar.AllowChangeWildCardModus = False
        Me.SimpleFilterBar.AllowKlammern = False
        Me.SimpleFilterBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SimpleFilterBar.AutoStartSearch = True
        Me.SimpleFilterBar.BindingSourceAdditionalFilter = ""
        Me.SimpleFilterBar.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.SQLServer
        Me.SimpleFilterBar.FilterText = ""
        Me.SimpleFilterBar.HeaderDescription = ""
        Me.SimpleFilterBar.HeaderIcon = Nothing
        Me.SimpleFilterBar.HeaderTitle = "Einträge filtern"
        Me.SimpleFilterBar.HeaderVisible = False
        Me.SimpleFilterBar.Location = New System.Drawing.Point(22, 391)
        Me.SimpleFilterBar.Name = "SimpleFilterBar"
        Me.SimpleFilterBar.ReturnBindingSource = True
        Me.SimpleFilterBar.ShowFieldSelector = True
        Me.SimpleFilterBar.Size = New System.Drawing.Size(841, 110)
        Me.SimpleFilterBar.TabIndex = 2
        Me.SimpleFilterBar.WildCardModus = NORNERIO.Standard.Controls.DevEx.SimpleFilterBar.eWildCardModus.Contains
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGrid, Me.itemTreffer, Me.grpFilter})
        Me.Root.Name = "Root"
        Me.Root.Padding = New DevExpress.XtraLayout.Utils.Padding(8, 8, 8, 5)
        Me.Root.Size = New System.Drawing.Size(901, 484)
        Me.Root.Text = "Unbearbeitete Artmeldungen"
        Me.Root.TextVisible = True
        '
        'itemGrid
        '
        Me.itemGrid.Control = Me.GridGroupingEx
        Me.itemGrid.Location = New System.Drawing.Point(0, 0)
        Me.itemGrid.Name = "itemGrid"
        Me.itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemGrid.Size = New System.Drawing.Size(865, 320)
        Me.itemGrid.TextVisible = False
        '
        'lblTreffer
        '
        Me.lblTreffer.AccessibleDescription = "Zeigt, wie viele Artmeldungen der Filter übrig lässt."
        Me.lblTreffer.AccessibleName = "Trefferzahl"
        Me.lblTreffer.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblTreffer.Location = New System.Drawing.Point(10, 362)
        Me.lblTreffer.Name = "lblTreffer"
        Me.lblTreffer.Size = New System.Drawing.Size(865, 17)
        Me.lblTreffer.StyleController = Me.LayoutMain
        Me.lblTreffer.TabIndex = 1
        Me.lblTreffer.Text = ""
        '
        'itemTreffer
        '
        Me.itemTreffer.Control = Me.lblTreffer
        Me.itemTreffer.Location = New System.Drawing.Point(0, 320)
        Me.itemTreffer.MaxSize = New System.Drawing.Size(0, 17)
        Me.itemTreffer.MinSize = New System.Drawing.Size(54, 17)
        Me.itemTreffer.Name = "itemTreffer"
        Me.itemTreffer.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemTreffer.Size = New System.Drawing.Size(865, 17)
        Me.itemTreffer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemTreffer.TextVisible = False
        '
        'grpFilter
        '
        Me.grpFilter.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.grpFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFilter})
        Me.grpFilter.Location = New System.Drawing.Point(0, 337)
        Me.grpFilter.Name = "grpFilter"
        Me.grpFilter.Size = New System.Drawing.Size(865, 122)
        Me.grpFilter.TextVisible = False
        '
        'itemFilter
        '
        Me.itemFilter.Control = Me.SimpleFilterBar
        Me.itemFilter.Location = New System.Drawing.Point(0, 0)
        Me.itemFilter.Name = "itemFilter"
        Me.itemFilter.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemFilter.Size = New System.Drawing.Size(841, 110)
        Me.itemFilter.TextVisible = False
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltfläche zum Schließen der Liste."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = False
        Me.FormFooter.ApplyButtonText = "&Schließen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Schließen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 484)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Veröffentlichen"
        Me.FormFooter.OKButtonVisible = False
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(901, 38)
        Me.FormFooter.TabIndex = 1
        '
        'frmReferenzMissingSpecies
        '
        Me.AutoAcceptButton = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(901, 522)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReferenzMissingSpecies"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Artmeldungen bearbeiten"
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.GridGroupingEx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTreffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents GridGroupingEx As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents SimpleFilterBar As NORNERIO.Standard.Controls.DevEx.SimpleFilterBar
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblTreffer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents itemTreffer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
End Class
End Namespace
