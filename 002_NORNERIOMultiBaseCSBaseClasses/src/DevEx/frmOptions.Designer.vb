Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTreeList.Columns
Imports NORNERIO.Standard.Controls.DevEx
Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (Me.components Is Nothing) Then
                    Me.components.Dispose()
                End If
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
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.layoutRahmen = New DevExpress.XtraLayout.LayoutControl()
        Me.pnlNavigation = New DevExpress.XtraEditors.RoundedSkinPanel()
        Me.layoutNav = New DevExpress.XtraLayout.LayoutControl()
        Me.pnlBereiche = New DevExpress.XtraEditors.PanelControl()
        Me.RootNav = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSuche = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBereiche = New DevExpress.XtraLayout.LayoutControlItem()
        Me.treeNavigation = New DevExpress.XtraTreeList.TreeList()
        Me.colTitel = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.lstTreffer = New DevExpress.XtraEditors.ListBoxControl()
        Me.txtSuche = New DevExpress.XtraEditors.ButtonEdit()
        Me.pnlKopf = New DevExpress.XtraEditors.RoundedSkinPanel()
        Me.layoutKopf = New DevExpress.XtraLayout.LayoutControl()
        Me.RootKopf = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSymbol = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTitel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.picSymbol = New DevExpress.XtraEditors.PictureEdit()
        Me.lblTitel = New DevExpress.XtraEditors.LabelControl()
        Me.pnlSeite = New DevExpress.XtraEditors.RoundedSkinPanel()
        Me.pnlSeitenhalter = New DevExpress.XtraEditors.PanelControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemNavigation = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpInhalt = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemKopf = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSeite = New DevExpress.XtraLayout.LayoutControlItem()
        Me.imgNavigation = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.layoutRahmen, ISupportInitialize).BeginInit()
        Me.layoutRahmen.SuspendLayout()
        CType(Me.pnlNavigation, ISupportInitialize).BeginInit()
        Me.pnlNavigation.SuspendLayout()
        CType(Me.layoutNav, ISupportInitialize).BeginInit()
        Me.layoutNav.SuspendLayout()
        CType(Me.pnlBereiche, ISupportInitialize).BeginInit()
        Me.pnlBereiche.SuspendLayout()
        CType(Me.RootNav, ISupportInitialize).BeginInit()
        CType(Me.itemSuche, ISupportInitialize).BeginInit()
        CType(Me.itemBereiche, ISupportInitialize).BeginInit()
        CType(Me.treeNavigation, ISupportInitialize).BeginInit()
        CType(Me.lstTreffer, ISupportInitialize).BeginInit()
        CType(Me.txtSuche.Properties, ISupportInitialize).BeginInit()
        CType(Me.pnlKopf, ISupportInitialize).BeginInit()
        Me.pnlKopf.SuspendLayout()
        CType(Me.layoutKopf, ISupportInitialize).BeginInit()
        Me.layoutKopf.SuspendLayout()
        CType(Me.RootKopf, ISupportInitialize).BeginInit()
        CType(Me.itemSymbol, ISupportInitialize).BeginInit()
        CType(Me.itemTitel, ISupportInitialize).BeginInit()
        CType(Me.picSymbol.Properties, ISupportInitialize).BeginInit()
        CType(Me.pnlSeite, ISupportInitialize).BeginInit()
        Me.pnlSeite.SuspendLayout()
        CType(Me.pnlSeitenhalter, ISupportInitialize).BeginInit()
        CType(Me.Root, ISupportInitialize).BeginInit()
        CType(Me.itemNavigation, ISupportInitialize).BeginInit()
        CType(Me.grpInhalt, ISupportInitialize).BeginInit()
        CType(Me.itemKopf, ISupportInitialize).BeginInit()
        CType(Me.itemSeite, ISupportInitialize).BeginInit()
        CType(Me.imgNavigation, ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen, Abbrechen und Aufru" &
    "fen der Hilfe."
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
        Me.FormFooter.HelpButtonVisible = True
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 716)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(1100, 44)
        Me.FormFooter.TabIndex = 1
        '
        'layoutRahmen
        '
        Me.layoutRahmen.Controls.Add(Me.pnlNavigation)
        Me.layoutRahmen.Controls.Add(Me.pnlKopf)
        Me.layoutRahmen.Controls.Add(Me.pnlSeite)
        Me.layoutRahmen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutRahmen.Location = New System.Drawing.Point(0, 0)
        Me.layoutRahmen.Name = "layoutRahmen"
        Me.layoutRahmen.Root = Me.Root
        Me.layoutRahmen.Size = New System.Drawing.Size(1100, 716)
        Me.layoutRahmen.TabIndex = 0
        Me.layoutRahmen.Text = "layoutRahmen"
        '
        'pnlNavigation
        '
        Me.pnlNavigation.AccessibleDescription = "Bereiche der Optionen mit einem Suchfeld darüber."
        Me.pnlNavigation.AccessibleName = "Navigation"
        Me.pnlNavigation.AllowResize = DevExpress.Utils.DefaultBoolean.True
        Me.pnlNavigation.Controls.Add(Me.layoutNav)
        Me.pnlNavigation.Location = New System.Drawing.Point(7, 7)
        Me.pnlNavigation.Name = "pnlNavigation"
        Me.pnlNavigation.Size = New System.Drawing.Size(360, 702)
        Me.pnlNavigation.TabIndex = 0
        '
        'layoutNav
        '
        Me.layoutNav.Controls.Add(Me.pnlBereiche)
        Me.layoutNav.Controls.Add(Me.txtSuche)
        Me.layoutNav.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutNav.Location = New System.Drawing.Point(2, 2)
        Me.layoutNav.Name = "layoutNav"
        Me.layoutNav.Root = Me.RootNav
        Me.layoutNav.Size = New System.Drawing.Size(356, 698)
        Me.layoutNav.TabIndex = 0
        Me.layoutNav.Text = "layoutNav"
        '
        'pnlBereiche
        '
        Me.pnlBereiche.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlBereiche.Controls.Add(Me.treeNavigation)
        Me.pnlBereiche.Controls.Add(Me.lstTreffer)
        Me.pnlBereiche.Location = New System.Drawing.Point(2, 30)
        Me.pnlBereiche.Name = "pnlBereiche"
        Me.pnlBereiche.Size = New System.Drawing.Size(352, 666)
        Me.pnlBereiche.TabIndex = 1
        '
        'RootNav
        '
        Me.RootNav.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.RootNav.GroupBordersVisible = False
        Me.RootNav.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSuche, Me.itemBereiche})
        Me.RootNav.Name = "RootNav"
        Me.RootNav.Size = New System.Drawing.Size(356, 698)
        Me.RootNav.TextVisible = False
        '
        'itemSuche
        '
        Me.itemSuche.Control = Me.txtSuche
        Me.itemSuche.Location = New System.Drawing.Point(0, 0)
        Me.itemSuche.Name = "itemSuche"
        Me.itemSuche.Size = New System.Drawing.Size(356, 28)
        Me.itemSuche.TextVisible = False
        '
        'itemBereiche
        '
        Me.itemBereiche.Control = Me.pnlBereiche
        Me.itemBereiche.Location = New System.Drawing.Point(0, 28)
        Me.itemBereiche.Name = "itemBereiche"
        Me.itemBereiche.Size = New System.Drawing.Size(356, 670)
        Me.itemBereiche.TextVisible = False
        '
        'treeNavigation
        '
        Me.treeNavigation.AccessibleDescription = "Bereiche der Optionen, nach Themen gruppiert."
        Me.treeNavigation.AccessibleName = "Bereiche"
        Me.treeNavigation.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.treeNavigation.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colTitel})
        Me.treeNavigation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeNavigation.Location = New System.Drawing.Point(0, 0)
        Me.treeNavigation.Name = "treeNavigation"
        Me.treeNavigation.OptionsBehavior.Editable = False
        Me.treeNavigation.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.treeNavigation.OptionsSelection.EnableAppearanceFocusedRow = True
        Me.treeNavigation.OptionsSelection.MultiSelect = False
        Me.treeNavigation.OptionsView.AutoWidth = True
        Me.treeNavigation.OptionsView.ShowColumns = False
        Me.treeNavigation.OptionsView.ShowHorzLines = False
        Me.treeNavigation.OptionsView.ShowIndentAsRowStyle = True
        Me.treeNavigation.OptionsView.ShowIndicator = False
        Me.treeNavigation.OptionsView.ShowVertLines = False
        Me.treeNavigation.SelectImageList = Me.imgNavigation
        Me.treeNavigation.Size = New System.Drawing.Size(352, 666)
        Me.treeNavigation.TabIndex = 1
        '
        'colTitel
        '
        Me.colTitel.Caption = "Bereich"
        Me.colTitel.FieldName = "Titel"
        Me.colTitel.Name = "colTitel"
        Me.colTitel.Visible = True
        Me.colTitel.VisibleIndex = 0
        '
        'lstTreffer
        '
        Me.lstTreffer.AccessibleDescription = "Gefundene Einstellungen zum eingegebenen Suchtext."
        Me.lstTreffer.AccessibleName = "Suchtreffer"
        Me.lstTreffer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lstTreffer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTreffer.ItemHeight = 38
        Me.lstTreffer.Location = New System.Drawing.Point(0, 0)
        Me.lstTreffer.Name = "lstTreffer"
        Me.lstTreffer.Size = New System.Drawing.Size(352, 666)
        Me.lstTreffer.TabIndex = 2
        Me.lstTreffer.Visible = False
        '
        'txtSuche
        '
        Me.txtSuche.AccessibleDescription = "Sucht in allen Beschriftungen der Optionen und zeigt die Treffer anstelle der Ber" &
    "eichsliste."
        Me.txtSuche.AccessibleName = "Einstellung suchen"
        Me.txtSuche.Location = New System.Drawing.Point(2, 2)
        Me.txtSuche.StyleController = Me.layoutNav
        Me.txtSuche.Name = "txtSuche"
        Me.txtSuche.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.txtSuche.Properties.NullValuePrompt = "Einstellung suchen"
        Me.txtSuche.Properties.NullValuePromptShowForEmptyValue = True
        Me.txtSuche.Size = New System.Drawing.Size(296, 20)
        Me.txtSuche.TabIndex = 0
        '
        'pnlKopf
        '
        Me.pnlKopf.AccessibleDescription = "Kopfzeile mit Symbol und Titel des angezeigten Bereichs."
        Me.pnlKopf.AccessibleName = "Kopfzeile"
        Me.pnlKopf.AllowResize = DevExpress.Utils.DefaultBoolean.True
        Me.pnlKopf.Controls.Add(Me.layoutKopf)
        Me.pnlKopf.Location = New System.Drawing.Point(315, 7)
        Me.pnlKopf.Name = "pnlKopf"
        Me.pnlKopf.Size = New System.Drawing.Size(778, 78)
        Me.pnlKopf.TabIndex = 1
        '
        'layoutKopf
        '
        Me.layoutKopf.Controls.Add(Me.picSymbol)
        Me.layoutKopf.Controls.Add(Me.lblTitel)
        Me.layoutKopf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutKopf.Location = New System.Drawing.Point(2, 2)
        Me.layoutKopf.Name = "layoutKopf"
        Me.layoutKopf.Root = Me.RootKopf
        Me.layoutKopf.Size = New System.Drawing.Size(774, 74)
        Me.layoutKopf.TabIndex = 0
        Me.layoutKopf.Text = "layoutKopf"
        '
        'RootKopf
        '
        Me.RootKopf.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.RootKopf.GroupBordersVisible = False
        Me.RootKopf.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSymbol, Me.itemTitel})
        Me.RootKopf.Name = "RootKopf"
        Me.RootKopf.Size = New System.Drawing.Size(774, 74)
        Me.RootKopf.TextVisible = False
        '
        'itemSymbol
        '
        Me.itemSymbol.Control = Me.picSymbol
        Me.itemSymbol.Location = New System.Drawing.Point(0, 0)
        Me.itemSymbol.MaxSize = New System.Drawing.Size(32, 32)
        Me.itemSymbol.MinSize = New System.Drawing.Size(32, 32)
        Me.itemSymbol.Name = "itemSymbol"
        Me.itemSymbol.Size = New System.Drawing.Size(32, 32)
        Me.itemSymbol.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSymbol.TextVisible = False
        '
        'itemTitel
        '
        Me.itemTitel.Control = Me.lblTitel
        Me.itemTitel.Location = New System.Drawing.Point(32, 0)
        Me.itemTitel.Name = "itemTitel"
        Me.itemTitel.Size = New System.Drawing.Size(742, 32)
        Me.itemTitel.TextVisible = False
        '
        'picSymbol
        '
        Me.picSymbol.Location = New System.Drawing.Point(12, 12)
        Me.picSymbol.StyleController = Me.layoutKopf
        Me.picSymbol.Name = "picSymbol"
        Me.picSymbol.Properties.AllowFocused = False
        Me.picSymbol.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.picSymbol.Properties.Appearance.Options.UseBackColor = True
        Me.picSymbol.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.picSymbol.Properties.ReadOnly = True
        Me.picSymbol.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.picSymbol.Size = New System.Drawing.Size(32, 32)
        Me.picSymbol.TabIndex = 0
        Me.picSymbol.TabStop = False
        '
        'lblTitel
        '
        Me.lblTitel.Appearance.Options.UseTextOptions = True
        Me.lblTitel.Appearance.TextOptions.HotkeyPrefix = DevExpress.Utils.HKeyPrefix.None
        Me.lblTitel.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblTitel.Location = New System.Drawing.Point(46, 12)
        Me.lblTitel.StyleController = Me.layoutKopf
        Me.lblTitel.Name = "lblTitel"
        Me.lblTitel.Size = New System.Drawing.Size(738, 28)
        Me.lblTitel.TabIndex = 1
        Me.lblTitel.Text = ""
        '
        'pnlSeite
        '
        Me.pnlSeite.AccessibleDescription = "Der Inhalt des gewählten Bereichs."
        Me.pnlSeite.AccessibleName = "Bereich"
        Me.pnlSeite.AllowResize = DevExpress.Utils.DefaultBoolean.True
        Me.pnlSeite.Controls.Add(Me.pnlSeitenhalter)
        Me.pnlSeite.Location = New System.Drawing.Point(315, 93)
        Me.pnlSeite.Name = "pnlSeite"
        Me.pnlSeite.Size = New System.Drawing.Size(778, 616)
        Me.pnlSeite.TabIndex = 2
        '
        'pnlSeitenhalter
        '
        Me.pnlSeitenhalter.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlSeitenhalter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSeitenhalter.Location = New System.Drawing.Point(2, 2)
        Me.pnlSeitenhalter.Name = "pnlSeitenhalter"
        Me.pnlSeitenhalter.Size = New System.Drawing.Size(774, 612)
        Me.pnlSeitenhalter.TabIndex = 0
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[False]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemNavigation, Me.grpInhalt})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(1100, 716)
        Me.Root.Spacing = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.Root.TextVisible = False
        '
        'itemNavigation
        '
        Me.itemNavigation.Control = Me.pnlNavigation
        Me.itemNavigation.Location = New System.Drawing.Point(0, 0)
        Me.itemNavigation.MaxSize = New System.Drawing.Size(360, 0)
        Me.itemNavigation.MinSize = New System.Drawing.Size(220, 24)
        Me.itemNavigation.Name = "itemNavigation"
        Me.itemNavigation.Size = New System.Drawing.Size(360, 702)
        Me.itemNavigation.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemNavigation.TextVisible = False
        '
        'grpInhalt
        '
        Me.grpInhalt.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpInhalt.GroupBordersVisible = False
        Me.grpInhalt.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemKopf, Me.itemSeite})
        Me.grpInhalt.Location = New System.Drawing.Point(360, 0)
        Me.grpInhalt.Name = "grpInhalt"
        Me.grpInhalt.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpInhalt.Size = New System.Drawing.Size(726, 702)
        Me.grpInhalt.Spacing = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 4)
        Me.grpInhalt.TextVisible = False
        '
        'itemKopf
        '
        Me.itemKopf.Control = Me.pnlKopf
        Me.itemKopf.Location = New System.Drawing.Point(0, 0)
        Me.itemKopf.MaxSize = New System.Drawing.Size(0, 78)
        Me.itemKopf.MinSize = New System.Drawing.Size(0, 78)
        Me.itemKopf.Name = "itemKopf"
        Me.itemKopf.Size = New System.Drawing.Size(786, 78)
        Me.itemKopf.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemKopf.TextVisible = False
        '
        'itemSeite
        '
        Me.itemSeite.Control = Me.pnlSeite
        Me.itemSeite.Location = New System.Drawing.Point(0, 78)
        Me.itemSeite.Name = "itemSeite"
        Me.itemSeite.Size = New System.Drawing.Size(786, 624)
        Me.itemSeite.TextVisible = False
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 760)
        Me.Controls.Add(Me.layoutRahmen)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(880, 620)
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Optionen"
        CType(Me.imgNavigation, ISupportInitialize).EndInit()
        CType(Me.itemSeite, ISupportInitialize).EndInit()
        CType(Me.itemKopf, ISupportInitialize).EndInit()
        CType(Me.grpInhalt, ISupportInitialize).EndInit()
        CType(Me.itemNavigation, ISupportInitialize).EndInit()
        CType(Me.Root, ISupportInitialize).EndInit()
        CType(Me.pnlSeitenhalter, ISupportInitialize).EndInit()
        Me.pnlSeite.ResumeLayout(False)
        CType(Me.pnlSeite, ISupportInitialize).EndInit()
        CType(Me.picSymbol.Properties, ISupportInitialize).EndInit()
        CType(Me.itemTitel, ISupportInitialize).EndInit()
        CType(Me.itemSymbol, ISupportInitialize).EndInit()
        CType(Me.RootKopf, ISupportInitialize).EndInit()
        Me.layoutKopf.ResumeLayout(False)
        CType(Me.layoutKopf, ISupportInitialize).EndInit()
        Me.pnlKopf.ResumeLayout(False)
        CType(Me.pnlKopf, ISupportInitialize).EndInit()
        CType(Me.txtSuche.Properties, ISupportInitialize).EndInit()
        CType(Me.lstTreffer, ISupportInitialize).EndInit()
        CType(Me.treeNavigation, ISupportInitialize).EndInit()
        CType(Me.itemBereiche, ISupportInitialize).EndInit()
        CType(Me.itemSuche, ISupportInitialize).EndInit()
        CType(Me.RootNav, ISupportInitialize).EndInit()
        Me.pnlBereiche.ResumeLayout(False)
        CType(Me.pnlBereiche, ISupportInitialize).EndInit()
        Me.layoutNav.ResumeLayout(False)
        CType(Me.layoutNav, ISupportInitialize).EndInit()
        Me.pnlNavigation.ResumeLayout(False)
        CType(Me.pnlNavigation, ISupportInitialize).EndInit()
        Me.layoutRahmen.ResumeLayout(False)
        CType(Me.layoutRahmen, ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents layoutRahmen As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents pnlNavigation As DevExpress.XtraEditors.RoundedSkinPanel
    Friend WithEvents layoutNav As LayoutControl
    Friend WithEvents pnlBereiche As PanelControl
    Friend WithEvents RootNav As LayoutControlGroup
    Friend WithEvents itemSuche As LayoutControlItem
    Friend WithEvents itemBereiche As LayoutControlItem
    Friend WithEvents treeNavigation As DevExpress.XtraTreeList.TreeList
    Friend WithEvents colTitel As TreeListColumn
    Friend WithEvents lstTreffer As ListBoxControl
    Friend WithEvents txtSuche As ButtonEdit
    Friend WithEvents pnlKopf As RoundedSkinPanel
    Friend WithEvents layoutKopf As LayoutControl
    Friend WithEvents RootKopf As LayoutControlGroup
    Friend WithEvents itemSymbol As LayoutControlItem
    Friend WithEvents itemTitel As LayoutControlItem
    Friend WithEvents picSymbol As PictureEdit
    Friend WithEvents lblTitel As LabelControl
    Friend WithEvents pnlSeite As RoundedSkinPanel
    Friend WithEvents pnlSeitenhalter As PanelControl
    Friend WithEvents Root As LayoutControlGroup
    Friend WithEvents itemNavigation As LayoutControlItem
    Friend WithEvents grpInhalt As LayoutControlGroup
    Friend WithEvents itemKopf As LayoutControlItem
    Friend WithEvents itemSeite As LayoutControlItem
    Friend WithEvents imgNavigation As ImageCollection
End Class
End Namespace
