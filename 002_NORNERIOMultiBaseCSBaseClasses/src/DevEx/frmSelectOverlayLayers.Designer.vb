Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Data.Mask
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraLayout

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectOverlayLayers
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
        FormFooter = New FormFooter()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        GridGroupingControl = New GridEx()
        SimpleFilterBar = New SimpleFilterBar()
        Root = New LayoutControlGroup()
        itemListe = New LayoutControlItem()
        lblTreffer = New DevExpress.XtraEditors.LabelControl()
        itemTreffer = New LayoutControlItem()
        grpFilter = New LayoutControlGroup()
        itemFilter = New LayoutControlItem()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(GridGroupingControl, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemListe, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTreffer, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpFilter, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemFilter, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen und Abbrechen."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Dienst testen"
        FormFooter.ApplyButtonVisible = False
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Hilfe"
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 484)
        FormFooter.MaximumSize = New Size(0, 44)
        FormFooter.MinimumSize = New Size(300, 44)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(670, 44)
        FormFooter.TabIndex = 2
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(GridGroupingControl)
        LayoutMain.Controls.Add(lblTreffer)
        LayoutMain.Controls.Add(SimpleFilterBar)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(670, 484)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' GridGroupingControl
        ' 
        GridGroupingControl.AccessibleDescription = "Liste der verfügbaren Datenlayer mit Bundesland, Bezeichnung und ScaleHint."
        GridGroupingControl.AccessibleName = "Datenlayer"
        GridGroupingControl.AllowDropDBFFiles = False
        GridGroupingControl.AllowUserEditColumnPositions = True
        GridGroupingControl.AllowUserResizeColumns = True
        GridGroupingControl.AllowUserResizeRows = False
        GridGroupingControl.BildlaufSenkrecht = GridEx.eBildlauf.Automatisch
        GridGroupingControl.BildlaufWaagerecht = GridEx.eBildlauf.Nie
        GridGroupingControl.BreiteAusfuellen = GridEx.eBreiteAusfuellen.Gleichmäßig
        GridGroupingControl.AppTitle = ""
        GridGroupingControl.ColumnMinWidth = 80
        GridGroupingControl.FilterBarModus = GridEx.eFilterBarModus.Manuell_Timer
        GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = False
        GridGroupingControl.IsCanEditCell = False
        GridGroupingControl.IsReadOnly = False
        GridGroupingControl.IsSetColumnsCaptions = True
        GridGroupingControl.IsSetColumnsPosition = True
        GridGroupingControl.IsSetColumnsWidth = True
        GridGroupingControl.IsSetVisibleColumns = True
        GridGroupingControl.IsShowFilterBar = False
        GridGroupingControl.IsToolTipVisible = True
        GridGroupingControl.IsUseAlternatingRowColor = True
        GridGroupingControl.IsUseAutoColumnWidths = False
        GridGroupingControl.IsUseInternColumnRemove = False
        GridGroupingControl.IsUseInternColumnSelection = False
        GridGroupingControl.ListItemFont = GridEx.eListItemFont.Normal
        GridGroupingControl.ListItemSize = GridEx.eListItemSize.Mittel
        GridGroupingControl.Location = New Point(8, 33)
        GridGroupingControl.MaxRowsFilterBar = 50000
        GridGroupingControl.MultiSelect = True
        GridGroupingControl.Name = "GridGroupingControl"
        GridGroupingControl.RegistryName = ""
        GridGroupingControl.RegistryType = ""
        GridGroupingControl.ShowRowHeaders = False
        GridGroupingControl.Size = New Size(654, 316)
        GridGroupingControl.TabIndex = 0
        ' 
        ' SimpleFilterBar
        ' 
        SimpleFilterBar.AccessibleDescription = "Filtert die Liste der Datenlayer nach Feldinhalten."
        SimpleFilterBar.AccessibleName = "In Liste suchen"
        SimpleFilterBar.AllowChangeWildCardModus = False
        SimpleFilterBar.AllowKlammern = True
        SimpleFilterBar.AutoSizeMode = AutoSizeMode.GrowAndShrink
        SimpleFilterBar.AutoStartSearch = True
        SimpleFilterBar.BindingSourceAdditionalFilter = ""
        SimpleFilterBar.DBMS = NORNERIO.Standard.BaseClasses.Enums.eDBMS.AutoDetect
        SimpleFilterBar.FilterText = ""
        SimpleFilterBar.HeaderDescription = ""
        SimpleFilterBar.HeaderIcon = Nothing
        SimpleFilterBar.HeaderTitle = "In Liste suchen"
        SimpleFilterBar.HeaderVisible = False
        SimpleFilterBar.Location = New Point(20, 378)
        SimpleFilterBar.Name = "SimpleFilterBar"
        SimpleFilterBar.ReturnBindingSource = True
        SimpleFilterBar.ShowFieldSelector = True
        SimpleFilterBar.Size = New Size(630, 88)
        SimpleFilterBar.TabIndex = 2
        SimpleFilterBar.WildCardModus = SimpleFilterBar.eWildCardModus.WildCard
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Root.HeaderButtonsLocation = GroupElementLocation.AfterText
        Root.Items.AddRange(New BaseLayoutItem() {itemListe, itemTreffer, grpFilter})
        Root.Name = "Root"
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(8, 8, 8, 5)
        Root.Size = New Size(670, 484)
        Root.Text = "Datenlayer auswählen"
        ' 
        ' itemListe
        ' 
        itemListe.Control = GridGroupingControl
        itemListe.Location = New Point(0, 0)
        itemListe.Name = "itemListe"
        itemListe.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemListe.Size = New Size(654, 316)
        itemListe.TextVisible = False
        ' 
        ' lblTreffer
        ' 
        lblTreffer.AccessibleDescription = "Zeigt, wie viele Datenlayer der Suchtext übrig lässt."
        lblTreffer.AccessibleName = "Trefferzahl"
        lblTreffer.AccessibleRole = AccessibleRole.StaticText
        lblTreffer.Location = New Point(8, 349)
        lblTreffer.Name = "lblTreffer"
        lblTreffer.Size = New Size(654, 17)
        lblTreffer.StyleController = LayoutMain
        lblTreffer.TabIndex = 1
        lblTreffer.Text = ""
        ' 
        ' itemTreffer
        ' 
        itemTreffer.Control = lblTreffer
        itemTreffer.Location = New Point(0, 316)
        itemTreffer.MaxSize = New Size(0, 17)
        itemTreffer.MinSize = New Size(54, 17)
        itemTreffer.Name = "itemTreffer"
        itemTreffer.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemTreffer.Size = New Size(654, 17)
        itemTreffer.SizeConstraintsType = SizeConstraintsType.Custom
        itemTreffer.TextVisible = False
        ' 
        ' grpFilter
        ' 
        grpFilter.GroupStyle = DevExpress.Utils.GroupStyle.Title
        grpFilter.Items.AddRange(New BaseLayoutItem() {itemFilter})
        grpFilter.Location = New Point(0, 333)
        grpFilter.Name = "grpFilter"
        grpFilter.Size = New Size(654, 138)
        grpFilter.TextVisible = False
        ' 
        ' itemFilter
        ' 
        itemFilter.Control = SimpleFilterBar
        itemFilter.Location = New Point(0, 0)
        itemFilter.Name = "itemFilter"
        itemFilter.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemFilter.Size = New Size(630, 88)
        itemFilter.TextVisible = False
        ' 
        ' frmSelectOverlayLayers
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(670, 528)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmSelectOverlayLayers"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Datenlayer"
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(GridGroupingControl, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(itemListe, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTreffer, ComponentModel.ISupportInitialize).EndInit()
        CType(grpFilter, ComponentModel.ISupportInitialize).EndInit()
        CType(itemFilter, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents FormFooter As FormFooter
    Friend WithEvents LayoutMain As LayoutControl
    Friend WithEvents GridGroupingControl As GridEx
    Friend WithEvents SimpleFilterBar As SimpleFilterBar
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents itemListe As LayoutControlItem
    Friend WithEvents lblTreffer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents itemTreffer As LayoutControlItem
    Friend WithEvents grpFilter As LayoutControlGroup
    Friend WithEvents itemFilter As LayoutControlItem
End Class
End Namespace
